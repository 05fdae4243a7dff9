Imports System.ComponentModel

#Region " LocalizedEnumConverter "
''' <summary>
''' Shows each enum member through DsLocalize.GetString (key "EnumType_member", then its
''' DescriptionAttribute, then the key itself) and turns that text back into the member.
''' </summary>
Public Class LocalizedEnumConverter
    Inherits EnumConverter

    Private mDsLocalize As New DsLocalize

    Sub New(ByVal type As Type)
        MyBase.New(type)
    End Sub

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is String Then
            For Each membro As [Enum] In [Enum].GetValues(EnumType)
                If mDsLocalize.GetString(membro) = CStr(value) Then Return membro
            Next
        End If
        ' Not a localized text: the member name or number, as EnumConverter reads them.
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso value IsNot Nothing AndAlso [Enum].IsDefined(EnumType, value) Then
            Return mDsLocalize.GetString(CType([Enum].ToObject(EnumType, value), [Enum]))
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
#End Region

#Region " LocalizedDescriptionAttribute "
''' <summary>
''' A DescriptionAttribute whose text is read through DsLocalize.GetString under the id, so a
''' missing text shows the id itself.
''' </summary>
<AttributeUsage(AttributeTargets.All)> _
Public Class LocalizedDescriptionAttribute
    Inherits DescriptionAttribute

    Private mId As Integer

    Sub New(ByVal id As Integer)
        mId = id
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return New DsLocalize().GetString(mId.ToString)
        End Get
    End Property
End Class
#End Region
