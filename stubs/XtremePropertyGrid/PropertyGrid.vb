' Stand-in for the Codejock Xtreme PropertyGrid ActiveX control, data part (XtremePropertyGrid):
' categories and items (text, number, option, enum/list with Constraints, edit/combo/"..." button
' flags), the 1-based item collections, the global settings and the enums under the three naming
' schemes the program uses. The control is in AxPropertyGrid.vb.
Imports AxXtremePropertyGrid

Namespace XtremePropertyGrid

    ''' <summary>Item kinds; the program names them in three ways (xtpItemType*, PropertyItem*, propItem*).</summary>
    Public Enum PropertyItemType
        xtpItemTypeText = 0
        PropertyItemString = 0
        propItemString = 0
        xtpItemTypeNumber = 1
        propItemNumber = 1
        xtpItemTypeOption = 2
        propItemOption = 2
        xtpItemTypeEnum = 3
        propItemEnum = 3
        xtpItemTypeCategory = 4
        PropertyItemCategory = 4
        propItemCategory = 4
        xtpItemTypeBool = 5
        propItemBool = 5
        xtpItemTypeColor = 6
        propItemColor = 6
    End Enum

    ''' <summary>Edit: the value can be typed; ComboButton/ListEl: picked from the Constraints; ExpandButton/FolderEl/FileEl: a "..." button raises InplaceButtonDown.</summary>
    <Flags>
    Public Enum PropertyItemFlags
        xtpItemHasEdit = 1
        propItemFlagEditable = 1
        xtpItemHasExpandButton = 2
        propItemFlagFolderEl = 2
        propItemFlagFileEl = 2
        xtpItemHasComboButton = 4
        propItemFlagListEl = 4
        propItemFlagComboListEl = 5
    End Enum

    Public Enum XTPPropertyGridVisualTheme
        xtpGridThemeDefault = 0
        xtpGridThemeNativeWinXP = 1
        xtpGridThemeOffice2003 = 2
        xtpGridThemeOfficeXP = 3
        xtpGridThemeSimple = 4
        xtpGridThemeWhidbey = 5
        xtpGridThemeOffice2007 = 6
        xtpGridThemeVisualStudio2005 = 7
        xtpGridThemeVisualStudio2010 = 9
    End Enum

    ''' <summary>Licence, resource file and title are only stored.</summary>
    Public Class PropertyGridGlobalSettings
        Public Property License As String
        Public Property ResourceFile As String
        Public Property Title As String
    End Class

    Public Class PropertyGridGlobalSettingsClass
        Inherits PropertyGridGlobalSettings
    End Class

    ''' <summary>Handed out by BeginUpdate and given back to EndUpdate.</summary>
    Public Class PropertyGridUpdateContext
    End Class

    ''' <summary>The "..." button of an item, passed with InplaceButtonDown.</summary>
    Public Class InplaceButton
        Public Sub New(ByVal Item As PropertyGridItem)
            Me.Item = Item
        End Sub
        Public ReadOnly Property Item As PropertyGridItem
    End Class

    Public Class PropertyGridItemConstraint
        Public Property Caption As String
        Public Property Data As Object

        Friend ReadOnly Property HaDati As Boolean
            Get
                Return Data IsNot Nothing AndAlso Not TypeOf Data Is Reflection.Missing
            End Get
        End Property
    End Class

    ''' <summary>The choices of an item: a caption and, optionally, the value it stands for.</summary>
    Public Class PropertyGridItemConstraints
        Implements IEnumerable(Of PropertyGridItemConstraint)
        Private ReadOnly mLista As New List(Of PropertyGridItemConstraint)
        Private ReadOnly mAvvisa As Action

        Friend Sub New(ByVal Avvisa As Action)
            mAvvisa = Avvisa
        End Sub

        Public Function Add(ByVal Caption As String, Optional ByVal Data As Object = Nothing) As PropertyGridItemConstraint
            Dim c As New PropertyGridItemConstraint() With {.Caption = Caption, .Data = Data}
            mLista.Add(c)
            mAvvisa()
            Return c
        End Function

        Public Sub Clear()
            mLista.Clear()
            mAvvisa()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property

        Friend Function Elemento(ByVal Indice As Integer) As PropertyGridItemConstraint
            Return mLista(Indice)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of PropertyGridItemConstraint) Implements IEnumerable(Of PropertyGridItemConstraint).GetEnumerator
            Return mLista.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mLista.GetEnumerator()
        End Function
    End Class

    ''' <summary>Categories or the children of an item; Item(1) is the first.</summary>
    Public Class PropertyGridItems
        Implements IEnumerable(Of PropertyGridItem)
        Private ReadOnly mLista As New List(Of PropertyGridItem)
        Private ReadOnly mAvvisa As Action

        Friend Sub New(ByVal Avvisa As Action)
            mAvvisa = Avvisa
        End Sub

        Friend Sub Aggiungi(ByVal Item As PropertyGridItem)
            mLista.Add(Item)
            mAvvisa()
        End Sub

        Public Sub Clear()
            mLista.Clear()
            mAvvisa()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As PropertyGridItem
            Get
                Return mLista(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of PropertyGridItem) Implements IEnumerable(Of PropertyGridItem).GetEnumerator
            Return mLista.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mLista.GetEnumerator()
        End Function
    End Class

    Public Class PropertyGridItem
        Friend Griglia As AxPropertyGrid
        Private mValue As Object
        Private mExpanded, mHidden, mReadOnly As Boolean
        Private mFlags As PropertyItemFlags

        Public Sub New()
            Childs = New PropertyGridItems(AddressOf Cambiato)
            Constraints = New PropertyGridItemConstraints(AddressOf Cambiato)
        End Sub

        Public Property Id As Integer
        Public Property Caption As String
        Public Property Type As PropertyItemType
        Public Property Description As String
        Public Property Expandable As Boolean = True
        Public Property Tag As Object
        Public Property DefaultValue As Object
        Public ReadOnly Property Childs As PropertyGridItems
        Public ReadOnly Property Constraints As PropertyGridItemConstraints

        ''' <summary>Set from code: shown, and no ValueChanged is raised. An enum item's value is a number, 0 when no entry is chosen.</summary>
        Public Property Value As Object
            Get
                Dim n As Integer
                If Type = PropertyItemType.xtpItemTypeEnum Then Return If(Integer.TryParse(Chiave(mValue), n), n, 0)
                Return mValue
            End Get
            Set(ByVal v As Object)
                mValue = v
                Cambiato()
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return mExpanded
            End Get
            Set(ByVal v As Boolean)
                mExpanded = v
                Cambiato()
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return mHidden
            End Get
            Set(ByVal v As Boolean)
                mHidden = v
                Cambiato()
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return mReadOnly
            End Get
            Set(ByVal v As Boolean)
                mReadOnly = v
                Cambiato()
            End Set
        End Property

        Public Property Flags As PropertyItemFlags
            Get
                Return mFlags
            End Get
            Set(ByVal v As PropertyItemFlags)
                mFlags = v
                Cambiato()
            End Set
        End Property

        ''' <summary>An option, bool or colour item is a PropertyGridItemOption, PropertyGridItemBool or PropertyGridItemColor; text and number items can be typed, enum and option items are picked from the Constraints.</summary>
        Public Function AddChildItem(ByVal Type As PropertyItemType, ByVal Caption As String, Optional ByVal Value As Object = Nothing) As PropertyGridItem
            Dim it As PropertyGridItem = If(Type = PropertyItemType.xtpItemTypeOption, New PropertyGridItemOption(), If(Type = PropertyItemType.xtpItemTypeBool, New PropertyGridItemBool(), If(Type = PropertyItemType.xtpItemTypeColor, New PropertyGridItemColor(), New PropertyGridItem())))
            it.Prepara(Griglia, Type, Caption, Value)
            Childs.Aggiungi(it)
            Return it
        End Function

        Friend Sub Prepara(ByVal g As AxPropertyGrid, ByVal t As PropertyItemType, ByVal c As String, ByVal v As Object)
            Griglia = g : Type = t : Caption = c : mValue = v
            Select Case t
                Case PropertyItemType.xtpItemTypeText, PropertyItemType.xtpItemTypeNumber : mFlags = PropertyItemFlags.xtpItemHasEdit
                Case PropertyItemType.xtpItemTypeEnum, PropertyItemType.xtpItemTypeOption : mFlags = PropertyItemFlags.xtpItemHasComboButton
            End Select
        End Sub

        Private Sub Cambiato()
            If Griglia IsNot Nothing Then Griglia.Invalida()
        End Sub

        ''' <summary>Enum and option items hold the Data of the chosen constraint, the others its caption.</summary>
        Friend ReadOnly Property UsaDati As Boolean
            Get
                Return Type = PropertyItemType.xtpItemTypeEnum OrElse Type = PropertyItemType.xtpItemTypeOption
            End Get
        End Property

        Private Shared Function Chiave(ByVal o As Object) As String
            Return If(TypeOf o Is [Enum], Convert.ToInt64(o).ToString(), Convert.ToString(o))
        End Function

        ''' <summary>The shown text: for enum and option items the caption of the constraint whose Data is the value.</summary>
        Friend Function Testo() As String
            If UsaDati Then
                For Each c In Constraints
                    If c.HaDati AndAlso Chiave(c.Data) = Chiave(mValue) Then Return c.Caption
                Next
            End If
            Return Convert.ToString(mValue)
        End Function

        ''' <summary>A value the user entered (a constraint index, or -1 for typed text); the editor already shows it.</summary>
        Friend Sub ValoreUtente(ByVal Testo As String, ByVal Indice As Integer)
            If Indice >= 0 Then
                Dim c As PropertyGridItemConstraint = Constraints.Elemento(Indice)
                mValue = If(UsaDati AndAlso c.HaDati, c.Data, c.Caption)
            Else
                Dim n As Integer
                mValue = If(Type = PropertyItemType.xtpItemTypeNumber AndAlso Integer.TryParse(Testo, n), CObj(n), Testo)
            End If
        End Sub
    End Class

    Public Class PropertyGridItemOption
        Inherits PropertyGridItem
        Public Property CheckBoxStyle As Boolean
    End Class

    Public Class PropertyGridItemBool
        Inherits PropertyGridItem
    End Class

    Public Class PropertyGridItemColor
        Inherits PropertyGridItem
    End Class

    ''' <summary>Only named as a parameter type by the program.</summary>
    Public Class PropertyGridItemColorEditor
    End Class

End Namespace
