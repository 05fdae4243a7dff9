' Turns enum values, control names and plain string keys into localized texts from the embedded
' Localize resources, and gives buttons an icon from the Graphic resources. Enum keys are built as
' "EnumTypeName_MemberName", and the String overloads use the key as given; each kind of text adds
' its own suffix ("_Description", "_ToolTip", "_EditHint" or "_Hint"). When a suffixed entry is
' missing, the lookup steps down to the plain-key path in GetString, and that path does the final
' fallback. ReplaceParam fills "{n}" markers from the ParamArray. The ResourceManager fields are
' set only in the constructor, so an instance must exist before any lookup, and texts follow the
' current UI culture.
Imports System.Globalization.CultureInfo
Imports System.ComponentModel

''' <summary>
''' Looks up texts by key in the Localize resources and icons in the Graphic resources. Every lookup
''' falls back to a DescriptionAttribute or to the key itself, but an enum number with no member throws.
''' </summary>
Public Class DsLocalize



#Region " Declarations "

#Region " DsLocalizeCommonBoolean "
    ''' <summary>
    ''' dslcb_Vero is -1, the Integer VB gives for True, and dslcb_Falso is 0. A Boolean converted
    ''' through Integer therefore lands on a member. The attribute makes
    ''' TypeDescriptor.GetConverter, as GetEnumValue calls it, return LocalizedEnumConverter for
    ''' this enum.
    ''' </summary>
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
    Public Enum DsLocalizeCommonBoolean
        dslcb_Vero = -1
        dslcb_Falso = 0
    End Enum
#End Region

#Region " DsLocalizeCommonSiNo "
    ''' <summary>
    ''' Same numbers as DsLocalizeCommonBoolean, but its keys start with "DsLocalizeCommonSiNo_", so
    ''' its texts are kept apart from the Boolean ones.
    ''' </summary>
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
    Public Enum DsLocalizeCommonSiNo
        dslcyn_Si = -1
        dslcyn_No = 0
    End Enum
#End Region


#Region " DsLocalizeCommonError "

    ''' <summary>
    ''' Members number from 0 in declaration order, and keys use the member name as written, for
    ''' example "DsLocalizeCommonError_GENERIC_ERROR". Renaming a member detaches it from its
    ''' Localize entries. Only GetString has an overload for this type; the other lookups take the
    ''' [Enum] overloads.
    ''' </summary>
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
    Public Enum DsLocalizeCommonError
        dslcme_PercorsoInesistenteInaccessibile
        dslcme_PercorsoLocaleObbligatorio
        dslcme_ErroreAperturaImmagine
        dslcme_FileInUso
        dslcme_ValoriFuoriIntervallo
        dslcme_PercorsoInesistente
        GENERIC_ERROR
        strLocalize_Common_Error_SelectRecord
    End Enum

#End Region


#Region " DsLocalizeCommonButton "
    ''' <summary>
    ''' SetButton uses the same "DsLocalizeCommonButton_dslcb_Ok"-style name as the text key in
    ''' Localize and as the icon key in Graphic. Its members share the "dslcb_" prefix with
    ''' DsLocalizeCommonBoolean, but the type-name prefix keeps their keys distinct.
    ''' </summary>
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
    Public Enum DsLocalizeCommonButton
        dslcb_Ok
        dslcb_Annulla
        dslcb_Si
        dslcb_No
        dslcb_AccettoTermini
        dslcb_Download
        dslcb_Ripristina
    End Enum
#End Region

#Region " DsLocalizeCommonQuestion "
    ''' <summary>
    ''' Read through GetCommonQuestion, which binds to the [Enum] overload of GetString. The key is
    ''' "DsLocalizeCommonQuestion_" plus the member name, so the prefixes "dslcmq_" and "cqt_"
    ''' become part of the key.
    ''' </summary>
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
    Public Enum DsLocalizeCommonQuestion
        dslcmq_CreareIlPercorso
        dslcmq_ChiudereApplicazione
        dslcmq_InstallareAggiornamento
        cqt_SicuroDiVolerChiudere
    End Enum

#End Region

#Region " DsLocalizeBaseMessages "
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
    Public Enum DsLocalizeBaseMessages
        ''' <summary>
        ''' Brackets are needed because Default is a keyword. ToString still yields "Default", so
        ''' the key is "DsLocalizeBaseMessages_Default".
        ''' </summary>
        [Default]
        Auto
        Portrait
        Landscape
        None
        ToPrint
        Prestampata
        Yes
        No
    End Enum
#End Region

#Region " DsLocalizeZoomModalita "
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
    Public Enum DsLocalizeZoomModalita
        dslzm_Normal
        dslzm_FitToWindow
        dslzm_FitToWindowHorizzontal
        dslzm_FitToWindowVertical
    End Enum
#End Region

#Region " DsLocalizeLinguaBradaren "
    ''' <summary>
    ''' Members number 0 to 4 in this order. The Short enum below lists its members in the same
    ''' order, so each member has the same number as its counterpart there.
    ''' </summary>
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
  Public Enum DsLocalizeLinguaBradaren
        dsllp_Italano
        dsllp_Inglese
        dsllp_Francese
        dsllp_Tedesco
        dsllp_Rumeno
    End Enum
#End Region

#Region " DsLocalizeLinguaBradarenShort "
    ''' <summary>
    ''' Same numbering as DsLocalizeLinguaBradaren, but the type-name prefix in the key gives each
    ''' member a separate text.
    ''' </summary>
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
  Public Enum DsLocalizeLinguaBradarenShort
        dsllps_Italano
        dsllps_Inglese
        dsllps_Francese
        dsllps_Tedesco
        dsllps_Rumeno
    End Enum
#End Region

#Region " DsLocalizePageSize "
    ''' <summary>
    ''' No explicit values, so dslps_UserDefined is 0 and each later member is one higher. Inserting
    ''' a member shifts every number after it, while the resource keys, which use names, stay the
    ''' same.
    ''' </summary>
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
     Public Enum DsLocalizePageSize
        dslps_UserDefined
        dslps_Letter
        dslps_A4
        dslps_A3
        dslps_Legal
        dslps_B5
        dslps_C5
        dslps_8x11
        dslps_B4
        dslps_A5
        dslps_Folio
        dslps_Executive
        dslps_EnvB4
        dslps_EnvB5
        dslps_EnvC6
        dslps_EnvDL
        dslps_EnvMonarch
        dslps_Env9
        dslps_Env10
        dslps_Env11
    End Enum
#End Region


#Region " DsLocalizePageOrientation "
    <TypeConverterAttribute(GetType(LocalizedEnumConverter))> _
    Public Enum DsLocalizePageOrientation
        dslpo_Portrait
        dslpo_Landscape
    End Enum
#End Region

    ''' <summary>
    ''' Both managers read the resources embedded in this assembly under the base names given. A
    ''' wrong base name shows up only at the first lookup, as an exception that the Try blocks below
    ''' absorb but SetButton does not.
    ''' </summary>
    Sub New()
        RM_String = New System.Resources.ResourceManager("FenroDor.Localize.Localize", System.Reflection.Assembly.GetExecutingAssembly)
        RM_Graphic = New System.Resources.ResourceManager("FenroDor.Localize.Graphic", System.Reflection.Assembly.GetExecutingAssembly)
    End Sub

    ''' <summary>
    ''' Holds the texts. Every Get* method reads it, and ResourceManager.GetString returns Nothing
    ''' for a missing key.
    ''' </summary>
    Private RM_String As System.Resources.ResourceManager
    ''' <summary>
    ''' Holds the icons. Only SetButton reads it.
    ''' </summary>
    Private RM_Graphic As System.Resources.ResourceManager

#End Region

#Region " GetEnum "
    ''' <summary>
    ''' Returns whatever the enum's TypeConverter produces from the string, which for these enums is
    ''' LocalizedEnumConverter. Any conversion failure becomes Nothing, so a caller cannot tell an
    ''' unknown text from a converter error.
    ''' </summary>
    Function GetEnumValue(ByVal value As String, ByVal EnumType As Type) As Object
        Dim converter As TypeConverter = TypeDescriptor.GetConverter(EnumType)
        Try
            Return converter.ConvertFromString(value)
        Catch
            Return Nothing
        End Try
    End Function
#End Region


#Region " SetButton "
    ''' <summary>
    ''' Sets the text through the DsLocalizeCommonButton overload of GetDescription. The icon
    ''' decides the layout: with an icon, the text is right-aligned after a 24-pixel image; without
    ''' one, the text is centred.
    ''' </summary>
    Sub SetButton(ByRef Button As Button, ByVal Type As DsLocalizeCommonButton)
        With Button
            Dim icone As System.Drawing.Icon
            .Text = GetDescription(Type)

            ' The key is built like the text keys, for example "DsLocalizeCommonButton_dslcb_Ok".
            ' GetObject returns Nothing when the entry is missing, which leads to the Else branch.
            ' There is no Try here, so a missing resource set or an entry that is not an Icon
            ' raises an exception to the caller.
            icone = CType(RM_Graphic.GetObject(Type.GetType.Name & "_" & Type.ToString), System.Drawing.Icon)
            If icone IsNot Nothing Then
                ' Icon(Icon, Size) picks the version of the icon nearest 24 by 24 pixels before it
                ' is turned into a bitmap; that icon is released once drawn.
                Using icona24 As New System.Drawing.Icon(icone, New Drawing.Size(24, 24))
                    .Image = icona24.ToBitmap
                End Using
                .TextAlign = Drawing.ContentAlignment.MiddleRight
                .TextImageRelation = Windows.Forms.TextImageRelation.ImageBeforeText
            Else
                ' Only TextAlign is touched here, so an Image or TextImageRelation left on the
                ' button by an earlier call stays in place.
                .TextAlign = Drawing.ContentAlignment.MiddleCenter
            End If
        End With
    End Sub
#End Region

#Region " GetCommonQuestion "
    ''' <summary>
    ''' The value is typed DsLocalizeCommonQuestion, which has no exact GetString overload, so it
    ''' widens to [Enum]. The text comes from the key "DsLocalizeCommonQuestion_&lt;member&gt;",
    ''' with "{n}" markers filled from arg.
    ''' </summary>
    Function GetCommonQuestion(ByVal value As DsLocalizeCommonQuestion, ByVal ParamArray arg() As String) As String
        Return GetString(value, arg)
    End Function
#End Region

#Region " ReplaceParam "
    ''' <summary>
    ''' Replaces "{0}", "{1}" and so on, in index order, with the matching arg. For example, "File
    ''' {0} of {1}" with ("3", "7") gives "File 3 of 7". Markers past the end of arg stay as
    ''' written. No String.Format rules apply, so "{0:N2}" is left untouched.
    ''' </summary>
    Private Function ReplaceParam(ByVal value As String, ByVal ParamArray arg() As String) As String
        Dim I As Integer
        ReplaceParam = value
        For I = 0 To arg.Length - 1
            ' Each pass works on the result of the previous one. An arg(0) that contains "{1}" is
            ' therefore itself replaced on the next pass. A Nothing arg removes its marker.
            ReplaceParam = ReplaceParam.Replace("{" & I.ToString & "}", arg(I))
        Next I
    End Function
#End Region

#Region " SetUI/GetUI "
    ''' <summary>
    ''' Keeps only the part after the last underscore and prefixes "ui_". For example,
    ''' "frmMain_lblTitle" becomes "ui_lblTitle". The text is fetched without args and then filled
    ''' once here.
    ''' </summary>
    Function GetUI(ByVal value As String, ByVal ParamArray arg() As String) As String
        Dim posizione As Integer
        posizione = InStrRev(value, "_")
        ' InStrRev returns a 1-based position, and Substring takes a 0-based index, so
        ' Substring(posizione) starts just after the underscore. For "frmMain_lblTitle", the
        ' underscore is at 8 and Substring(8) gives "lblTitle". A name with no underscore gives 0,
        ' so the whole name is used. A name ending in "_" yields the key "ui_".
        Dim chiave As String = "ui_" & value.Substring(posizione)
        Return ReplaceParam(GetString(chiave), arg)
    End Function

    ''' <summary>
    ''' Derives the key from the control's Name, as GetUI does, and writes the result to Text. An
    ''' empty Name gives the key "ui_". A missing entry puts the key itself on the control.
    ''' </summary>
    Sub SetUI(ByVal value As Control, ByVal ParamArray arg() As String)
        Dim posizione As Integer
        posizione = InStrRev(value.Name, "_")
        value.Text = ReplaceParam(GetString("ui_" & value.Name.Substring(posizione)), arg)
    End Sub

    ''' <summary>
    ''' ToolStripStatusLabel is a ToolStripItem, not a Control, so it needs this separate overload.
    ''' The key rule is the same as above.
    ''' </summary>
    Sub SetUI(ByVal value As ToolStripStatusLabel, ByVal ParamArray arg() As String)
        Dim posizione As Integer
        posizione = InStrRev(value.Name, "_")
        value.Text = ReplaceParam(GetString("ui_" & value.Name.Substring(posizione)), arg)
    End Sub

#End Region

#Region " GetDescription "

    ''' <summary>
    ''' Tries "&lt;value&gt;_Description" first. On a missing entry or an exception, it returns
    ''' GetString(value), which in the end yields value itself with its markers filled.
    ''' </summary>
    Function GetDescription(ByVal value As String, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value & "_Description")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetString(value, arg)
            End If
        Catch
            Return GetString(value, arg)
        End Try
    End Function

    ''' <summary>
    ''' Order for other enums: the "_Description" key, then the plain text through GetString. The
    ''' Catch runs when the resource set is unavailable or GetString throws, and it reads
    ''' DescriptionAttribute directly.
    ''' </summary>
    Function GetDescription(ByVal value As [Enum], ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_Description")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other GetDescription overloads, this one reads the plain key
    ''' "DsLocalizeCommonButton_&lt;member&gt;" with no "_Description" suffix. It then falls to the
    ''' "_ToolTip" entry, and after that back to the plain key through GetString. With no entries at
    ''' all, a button's text becomes, for example, "DsLocalizeCommonButton_dslcb_Ok".
    ''' </summary>
    Function GetDescription(ByVal value As DsLocalizeCommonButton, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString)
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetToolTip(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            ' This branch runs only when the lookup threw. It returns the DescriptionAttribute
            ' text if there is one, and otherwise follows the same ToolTip path as a missing
            ' entry.
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return GetToolTip(value, arg)
            End If
        End Try
    End Function

    ''' <summary>
    ''' The order is: the "_Description" entry, then the "_ToolTip" entry through GetToolTip, then
    ''' the plain key, then the DescriptionAttribute, then "DsLocalizeCommonBoolean_&lt;member&gt;".
    ''' A value with only a ToolTip entry therefore shows that tooltip text as its description.
    ''' </summary>
    Function GetDescription(ByVal value As DsLocalizeCommonBoolean, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_Description")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetToolTip(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return GetToolTip(value, arg)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same chain as the Boolean overload, with keys prefixed "DsLocalizeCommonSiNo_".
    ''' </summary>
    Function GetDescription(ByVal value As DsLocalizeCommonSiNo, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_Description")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetToolTip(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return GetToolTip(value, arg)
            End If
        End Try
    End Function


#End Region

#Region " GetEditHint/GetEditHint "
    ''' <summary>
    ''' Reads "&lt;value&gt;_EditHint" and fills its markers. A missing entry or an exception falls
    ''' back to GetString(value).
    ''' </summary>
    Function GetEditHint(ByVal value As String, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value & "_EditHint")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetString(value, arg)
            End If
        Catch
            Return GetString(value, arg)
        End Try
    End Function

    ''' <summary>
    ''' There is no typed overload for EditHint, so every enum, including DsLocalizeCommonBoolean
    ''' and DsLocalizeCommonButton, comes here. When the "_EditHint" entry is missing, the plain-key
    ''' text is used.
    ''' </summary>
    Function GetEditHint(ByVal value As [Enum], ByVal ParamArray arg() As String) As String

        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_EditHint")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function
#End Region

#Region " GetToolTip "

    ''' <summary>
    ''' Reads "&lt;value&gt;_ToolTip". A missing entry or an exception falls back to
    ''' GetString(value), so a tooltip is never Nothing when value is not Nothing.
    ''' </summary>
    Function GetToolTip(ByVal value As String, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value & "_ToolTip")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetString(value, arg)
            End If
        Catch
            Return GetString(value, arg)
        End Try
    End Function

    ''' <summary>
    ''' Reads "TypeName_Member_ToolTip". If that lookup throws, the DescriptionAttribute text is
    ''' used in place of the plain-key lookup.
    ''' </summary>
    Function GetToolTip(ByVal value As [Enum], ByVal ParamArray arg() As String) As String

        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_ToolTip")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function

    ''' <summary>
    ''' GetDescription for buttons also calls this as its second step. Because the value widens to
    ''' [Enum] in the GetString call, the chain ends at the plain key, then the
    ''' DescriptionAttribute, then the type and member name.
    ''' </summary>
    Function GetToolTip(ByVal value As DsLocalizeCommonButton, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_ToolTip")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Second step of GetDescription for DsLocalizeCommonBoolean. Its GetString call binds to the
    ''' exact Boolean overload.
    ''' </summary>
    Function GetToolTip(ByVal value As DsLocalizeCommonBoolean, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_ToolTip")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Second step of GetDescription for DsLocalizeCommonSiNo, ending in the SiNo overload of
    ''' GetString.
    ''' </summary>
    Function GetToolTip(ByVal value As DsLocalizeCommonSiNo, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_ToolTip")
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function


#End Region

#Region " GetHint "

    ''' <summary>
    ''' A "_Hint" entry that is found is returned as stored, with its "{n}" markers left in place.
    ''' The args are applied only on the GetString fallback.
    ''' </summary>
    Function GetHint(ByVal value As String, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value & "_Hint")
            If s IsNot Nothing Then
                Return s
            Else
                Return GetString(value, arg)
            End If
        Catch
            Return GetString(value, arg)
        End Try
    End Function

    ''' <summary>
    ''' As in the String overload, the "_Hint" entry and the DescriptionAttribute text come back
    ''' without ReplaceParam. Only the GetString fallback fills markers.
    ''' </summary>
    Function GetHint(ByVal value As [Enum], ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_Hint")
            If s IsNot Nothing Then
                Return s
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return attributes(0).Description
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same steps as the [Enum] overload. The exact type makes calls with a DsLocalizeCommonButton
    ''' bind here.
    ''' </summary>
    Function GetHint(ByVal value As DsLocalizeCommonButton, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_Hint")
            If s IsNot Nothing Then
                Return s
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return attributes(0).Description
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same steps as the [Enum] overload, chosen for DsLocalizeCommonBoolean values by the exact
    ''' type.
    ''' </summary>
    Function GetHint(ByVal value As DsLocalizeCommonBoolean, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_Hint")
            If s IsNot Nothing Then
                Return s
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return attributes(0).Description
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same steps as the [Enum] overload, chosen for DsLocalizeCommonSiNo values by the exact type.
    ''' </summary>
    Function GetHint(ByVal value As DsLocalizeCommonSiNo, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString & "_Hint")
            If s IsNot Nothing Then
                Return s
            Else
                Return GetString(value, arg)
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return attributes(0).Description
            Else
                Return GetString(value, arg)
            End If
        End Try
    End Function

#End Region

#Region " GetString "

    ''' <summary>
    ''' This is the end of every String fallback chain. It returns the stored text or, failing that,
    ''' the key itself, and fills markers either way. For example, a missing key "Saved {0}" called
    ''' with "x" returns "Saved x".
    ''' </summary>
    Function GetString(ByVal value As String, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value)
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Return ReplaceParam(value, arg)
            End If
        Catch
            Return ReplaceParam(value, arg)
        End Try
    End Function

    ''' <summary>
    ''' A member of one of this class's enums is looked up as, for example,
    ''' "DsLocalizeZoomModalita_dslzm_Normal". If that entry is missing, it returns the
    ''' DescriptionAttribute text. Without an attribute, it returns that same key string, so a
    ''' missing translation shows the type and member name.
    ''' </summary>
    Function GetString(ByVal value As [Enum], ByVal ParamArray arg() As String) As String

        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString)
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Dim attributes() As DescriptionAttribute
                Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
                attributes = DirectCast( _
                    fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
                If (attributes.Length > 0) Then
                    Return ReplaceParam(attributes(0).Description, arg)
                Else
                    Return ReplaceParam(value.GetType.Name & "_" & value.ToString, arg)
                End If
            End If
        Catch
            ' Reached when the resource lookup threw, for example when the resource set is
            ' missing. It repeats the attribute-then-name steps, so the result matches the
            ' missing-entry path.
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return ReplaceParam(value.GetType.Name & "_" & value.ToString, arg)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same steps as the [Enum] overload. Because of the exact type, GetToolTip and GetHint for
    ''' DsLocalizeCommonBoolean end here.
    ''' </summary>
    Function GetString(ByVal value As DsLocalizeCommonBoolean, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString)
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Dim attributes() As DescriptionAttribute
                Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
                attributes = DirectCast( _
                    fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
                If (attributes.Length > 0) Then
                    Return ReplaceParam(attributes(0).Description, arg)
                Else
                    Return ReplaceParam(value.GetType.Name & "_" & value.ToString, arg)
                End If
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return ReplaceParam(value.GetType.Name & "_" & value.ToString, arg)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same steps as the [Enum] overload, reached for DsLocalizeCommonSiNo values from its own
    ''' GetToolTip and GetHint overloads.
    ''' </summary>
    Function GetString(ByVal value As DsLocalizeCommonSiNo, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString)
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Dim attributes() As DescriptionAttribute
                Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
                attributes = DirectCast( _
                    fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
                If (attributes.Length > 0) Then
                    Return ReplaceParam(attributes(0).Description, arg)
                Else
                    Return ReplaceParam(value.GetType.Name & "_" & value.ToString, arg)
                End If
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return ReplaceParam(value.GetType.Name & "_" & value.ToString, arg)
            End If
        End Try

    End Function
    ''' <summary>
    ''' Same steps as the [Enum] overload, for DsLocalizeCommonError. For example, a missing entry
    ''' with no attribute returns "DsLocalizeCommonError_dslcme_FileInUso".
    ''' </summary>
    Function GetString(ByVal value As DsLocalizeCommonError, ByVal ParamArray arg() As String) As String
        Try
            Dim s As String = RM_String.GetString(value.GetType.Name & "_" & value.ToString)
            If s IsNot Nothing Then
                Return ReplaceParam(s, arg)
            Else
                Dim attributes() As DescriptionAttribute
                Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
                attributes = DirectCast( _
                    fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
                If (attributes.Length > 0) Then
                    Return ReplaceParam(attributes(0).Description, arg)
                Else
                    Return ReplaceParam(value.GetType.Name & "_" & value.ToString, arg)
                End If
            End If
        Catch
            Dim attributes() As DescriptionAttribute
            Dim fi As System.Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            attributes = DirectCast( _
                fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If (attributes.Length > 0) Then
                Return ReplaceParam(attributes(0).Description, arg)
            Else
                Return ReplaceParam(value.GetType.Name & "_" & value.ToString, arg)
            End If
        End Try

    End Function


#End Region

End Class

#Region " LIC "

''' <summary>
''' Shared accessors that return string entries from the generated My.Resources.Graphic class. They
''' need no DsLocalize instance and do not use RM_Graphic.
''' </summary>
Public Class LIC
    ''' <summary>
    ''' Each accessor returns the matching LIC_ entry as stored, with no fallback.
    ''' </summary>
    Shared Function SuiteControls() As String
        Return My.Resources.Graphic.LIC_SuiteControls
    End Function

    Shared Function CommandBars() As String
        Return My.Resources.Graphic.LIC_CommandBars
    End Function

    Shared Function DockingPane() As String
        Return My.Resources.Graphic.LIC_DockingPane
    End Function

    Shared Function PropertyGrid() As String
        Return My.Resources.Graphic.LIC_PropertyGrid
    End Function

    Shared Function ReportControl() As String
        Return My.Resources.Graphic.LIC_ReportControl
    End Function


End Class
#End Region
