''' <summary>
''' Builds the rows of an Xtreme property grid control, creating each category and property from a
''' localization key and tagging it with a numeric Id. For an enum title, the key is the enum type
''' name, an underscore and the member name. The Id is the member's underlying integer, read by
''' reflection from the value__ field. AddCategory starts a top-level group, and every AddProperty*
''' helper then appends to the item at index Categories.Count. So a category must exist before any
''' property is added, and new rows go under the last category added. GetProperty later finds a row
''' by that same enum-derived Id, so Ids need to be distinct within one grid.
''' </summary>
Module modPropertyGrid

#Region "Categorie"

  ''' <summary>
  ''' Adds an expanded top-level category titled by an enum member. Later AddProperty* calls fill
  ''' this category until another category is added.
  ''' </summary>
  Public Function AddCategory(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum) As XtremePropertyGrid.PropertyGridItem
    ' For a member Open of an enum named Section, the lookup key is "Section_Open". GetDescription
    ' below uses the same key for the help text.
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.AddCategory(pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString))
    ' value__ is the instance field every enum carries for its underlying value, so a member
    ' declared as 5 yields Id 5. Members of different enums with equal values therefore get equal
    ' Ids.
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    Ris.Expanded = True
    Return Ris
  End Function
  ''' <summary>
  ''' Same as the overload above, except the caller chooses whether the category starts expanded
  ''' instead of it always being True.
  ''' </summary>
  Public Function AddCategory(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Expanded As Boolean) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.AddCategory(pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString))
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    Ris.Expanded = Expanded
    Return Ris
  End Function
  ''' <summary>
  ''' Id comes from the caller, who has to keep it distinct from the enum-derived Ids used elsewhere
  ''' in the same grid.
  ''' </summary>
  Public Function AddCategory(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Id As Int32, ByVal Title As String) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.AddCategory(pDsLocalize.GetString(Title))
    Ris.Id = Id
    Ris.Description = pDsLocalize.GetDescription(Title)
    Ris.Expanded = True
    Return Ris
  End Function
  ''' <summary>
  ''' Text variant with caller-chosen expansion. Otherwise it is identical to the overload above.
  ''' </summary>
  Public Function AddCategory(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Id As Int32, ByVal Title As String, ByVal Expanded As Boolean) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.AddCategory(pDsLocalize.GetString(Title))
    Ris.Id = Id
    Ris.Description = pDsLocalize.GetDescription(Title)
    Ris.Expanded = Expanded
    Return Ris
  End Function
#End Region

#Region "Sottocategorie"
  ''' <summary>
  ''' Nests a category item under an existing one through AddChildItem with the category item type,
  ''' then returns it. Id and description follow the same enum rules as AddCategory, and the new
  ''' item starts expanded.
  ''' </summary>
  Public Function AddSubCategory(ByVal Category As XtremePropertyGrid.PropertyGridItem, ByVal Title As System.Enum) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = Category.AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeCategory, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString))
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    Ris.Expanded = True
    Return Ris
  End Function
  ''' <summary>
  ''' Enum subcategory whose initial expansion is chosen by the caller.
  ''' </summary>
  Public Function AddSubCategory(ByVal Category As XtremePropertyGrid.PropertyGridItem, ByVal Title As System.Enum, ByVal Expanded As Boolean) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = Category.AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeCategory, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString))
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    Ris.Expanded = Expanded
    Return Ris
  End Function
  ''' <summary>
  ''' As with AddCategory, a text Title is the localization key itself and the caller supplies Id.
  ''' </summary>
  Public Function AddSubCategory(ByVal Category As XtremePropertyGrid.PropertyGridItem, ByVal Id As Int32, ByVal Title As String) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = Category.AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeCategory, pDsLocalize.GetString(Title))
    Ris.Id = Id
    Ris.Description = pDsLocalize.GetDescription(Title)
    Ris.Expanded = True
    Return Ris
  End Function
  Public Function AddSubCategory(ByVal Category As XtremePropertyGrid.PropertyGridItem, ByVal Id As Int32, ByVal Title As String, ByVal Expanded As Boolean) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = Category.AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeCategory, pDsLocalize.GetString(Title))
    Ris.Id = Id
    Ris.Description = pDsLocalize.GetDescription(Title)
    Ris.Expanded = Expanded
    Return Ris
  End Function
#End Region

#Region "Generale"
  ''' <summary>
  ''' Generic row where the caller picks the grid item type and Value reaches AddChildItem
  ''' unchanged. Only the label and description are localized.
  ''' </summary>
  Public Function AddProperty(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Type As XtremePropertyGrid.PropertyItemType, ByVal Title As System.Enum, ByVal Value As Object) As XtremePropertyGrid.PropertyGridItem
    ' Indexing Categories by its own Count targets the category added last, since the indexes run
    ' up to Count. With no category in the grid, there is nothing at that index to add to.
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(Type, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    Return Ris
  End Function
#End Region

#Region "Folder e File"
  ''' <summary>
  ''' Text row for a folder path. xtpItemHasEdit lets the value be typed, and xtpItemHasExpandButton
  ''' puts a button beside it. Nothing in this module responds to that button.
  ''' </summary>
  Public Function AddPropertyFolder(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As Object) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeText, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      ' Flags is assigned rather than combined with Or, so these two flags replace whatever flags
      ' the item had after AddChildItem.
      .Flags = XtremePropertyGrid.PropertyItemFlags.xtpItemHasEdit Or XtremePropertyGrid.PropertyItemFlags.xtpItemHasExpandButton
    End With
    Return Ris
  End Function
  ''' <summary>
  ''' Built exactly like AddPropertyFolder, with the same item type and flags. Any difference
  ''' between folder and file rows has to come from code that handles the row by its Id.
  ''' </summary>
  Public Function AddPropertyFile(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As Object) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeText, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      .Flags = XtremePropertyGrid.PropertyItemFlags.xtpItemHasEdit Or XtremePropertyGrid.PropertyItemFlags.xtpItemHasExpandButton
    End With
    Return Ris
  End Function
#End Region

#Region "Combo"
  ''' <summary>
  ''' Editable combo whose choices are every member of Value's enum type. Each choice is localized
  ''' with the same TypeName_Member key used for titles.
  ''' </summary>
  Public Function AddPropertyCombo(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As System.Enum) As XtremePropertyGrid.PropertyGridItem
    ' The row's initial text comes from GetString called with the enum object itself, not with the
    ' TypeName_Member string built for the choices below.
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeText, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), pDsLocalize.GetString(Value))
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      ' Setting xtpItemHasEdit together with the combo button lets the user type text as well as
      ' pick from the list. AddPropertyList, by contrast, sets the combo button alone.
      .Flags = XtremePropertyGrid.PropertyItemFlags.xtpItemHasEdit Or XtremePropertyGrid.PropertyItemFlags.xtpItemHasComboButton
      With .Constraints
        ' [Enum].GetValues returns members ordered by underlying value (compared as unsigned
        ' numbers), not in declaration order. For example, with Small = 2 and Large = 1, Large is
        ' listed first.
        For Each I As Object In [Enum].GetValues(Value.GetType)
          .Add(pDsLocalize.GetString(Value.GetType.Name & "_" & I.ToString))
        Next
      End With
    End With
    Return Ris
  End Function
  ''' <summary>
  ''' Value and each Constraints entry are localization keys, looked up once when the row is built.
  ''' Passing no Constraints leaves the list empty while the combo button is still set.
  ''' </summary>
  Public Function AddPropertyCombo(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As String, ByVal ParamArray Constraints() As String) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeText, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), pDsLocalize.GetString(Value))
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      .Flags = XtremePropertyGrid.PropertyItemFlags.xtpItemHasEdit Or XtremePropertyGrid.PropertyItemFlags.xtpItemHasComboButton
      With .Constraints
        For Each s As String In Constraints
          .Add(pDsLocalize.GetString(s))
        Next
      End With
    End With
    Return Ris
  End Function
#End Region

#Region "Booleani"
  ''' <summary>
  ''' The result is declared as PropertyGridItemBool, so the assignment from AddChildItem converts
  ''' at run time. It fails if the grid returns another class for xtpItemTypeBool.
  ''' </summary>
  Public Function AddPropertyBoolean(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As Boolean) As XtremePropertyGrid.PropertyGridItemBool
    Dim Ris As XtremePropertyGrid.PropertyGridItemBool = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeBool, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    Return Ris
  End Function
#End Region

#Region "Colori"

  ''' <summary>
  ''' Value is the caller's PropertyGridItemColorEditor setting, passed straight to AddChildItem.
  ''' The declared result type PropertyGridItemColor holds only if the grid creates that class for
  ''' xtpItemTypeColor.
  ''' </summary>
  Public Function AddPropertyColor(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As XtremePropertyGrid.PropertyGridItemColorEditor) As XtremePropertyGrid.PropertyGridItemColor
    Dim Ris As XtremePropertyGrid.PropertyGridItemColor = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeColor, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    Return Ris
  End Function


#End Region

#Region "Stringa"

  ''' <summary>
  ''' Plain text row, and Value is not localized, unlike the combo, list and enum-string helpers.
  ''' </summary>
  Public Function AddPropertyString(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As Object) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeText, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    Return Ris
  End Function

#End Region

#Region "Numero"

  ''' <summary>
  ''' Number row whose Value goes to the grid as given. Any conversion or range check belongs to the
  ''' grid or to the caller.
  ''' </summary>
  Public Function AddPropertyNumber(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As Object) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeNumber, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    Return Ris
  End Function

#End Region

#Region "Lista"

  ''' <summary>
  ''' Built like the enum AddPropertyCombo, but Flags below omits xtpItemHasEdit and keeps only the
  ''' combo button.
  ''' </summary>
  Public Function AddPropertyList(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As System.Enum) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeText, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), pDsLocalize.GetString(Value))
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      .Flags = XtremePropertyGrid.PropertyItemFlags.xtpItemHasComboButton
      With .Constraints
        For Each I As Object In [Enum].GetValues(Value.GetType)
          .Add(pDsLocalize.GetString(Value.GetType.Name & "_" & I.ToString))
        Next
      End With
    End With
    Return Ris
  End Function

#End Region

#Region "Radio options"
  ''' <summary>
  ''' Option row with one entry per member of Value's enum type. Each entry pairs its localized
  ''' TypeName_Member text with the member's integer, and the current Value is passed as the enum
  ''' object.
  ''' </summary>
  Public Function AddPropertyOption(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As System.Enum) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeOption, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      With .Constraints
        For Each I As Object In [Enum].GetValues(Value.GetType)
          ' For an enum Size { Small = 0, Big = 3 }, the constraints become (text of "Size_Small",
          ' 0) and (text of "Size_Big", 3). CInt raises OverflowException if an underlying Long or
          ' UInteger value lies outside the Int32 range.
          .Add(pDsLocalize.GetString(Value.GetType.Name & "_" & I.ToString), CInt(I.GetType().GetField("value__").GetValue(I)))
        Next
      End With
    End With
    Return Ris
  End Function
  ''' <summary>
  ''' Single check entry for a DsLocalizeCommonBoolean value. Exactly one constraint is added, with
  ''' text localized from Value and data equal to Value's underlying integer.
  ''' </summary>
  Public Function AddPropertyCheckBoolean(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As FenroDor.Localize.DsLocalize.DsLocalizeCommonBoolean) As XtremePropertyGrid.PropertyGridItem
    Dim oCategory As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
    Dim Ris As XtremePropertyGrid.PropertyGridItem = oCategory.AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeOption, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    ' CheckBoxStyle is a member of PropertyGridItemOption rather than the base item type, hence
    ' the cast. DirectCast throws InvalidCastException if the grid returns a different class.
    DirectCast(Ris, XtremePropertyGrid.PropertyGridItemOption).CheckBoxStyle = True
    Ris.Id = Title.GetType().GetField("value__").GetValue(Title)
    Ris.Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
    ' The constraint data follows the member passed in. The DsLocalizeCommonSiNo overload instead
    ' stores a fixed 1.
    Ris.Constraints.Add(pDsLocalize.GetString(Value), CInt(Value.GetType().GetField("value__").GetValue(Value)))
    Return Ris
  End Function
  ''' <summary>
  ''' Chosen by overload resolution when Value is a DsLocalizeCommonSiNo. It builds the same
  ''' single-check layout as the DsLocalizeCommonBoolean version.
  ''' </summary>
  Public Function AddPropertyCheckBoolean(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As FenroDor.Localize.DsLocalize.DsLocalizeCommonSiNo) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeOption, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    DirectCast(Ris, XtremePropertyGrid.PropertyGridItemOption).CheckBoxStyle = True
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      ' The data is the constant 1 whatever Value is, so the stored number does not track Value's
      ' underlying integer.
      .Constraints.Add(pDsLocalize.GetString(Value), 1)
    End With
    Return Ris
  End Function
  ''' <summary>
  ''' Check-style list over every member of Value's enum type, pairing each member's localized
  ''' TypeName_Member text with its integer, as AddPropertyOption does.
  ''' </summary>
  Public Function AddPropertyCheck(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As System.Enum) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeOption, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), Value)
    DirectCast(Ris, XtremePropertyGrid.PropertyGridItemOption).CheckBoxStyle = True
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      With .Constraints
        For Each I As Object In [Enum].GetValues(Value.GetType)
          .Add(pDsLocalize.GetString(Value.GetType.Name & "_" & I.ToString), CInt(I.GetType().GetField("value__").GetValue(I)))
        Next
      End With
    End With
    Return Ris
  End Function

#End Region

  ''' <summary>
  ''' Enum row whose current value is Value's integer and whose choices pair each member with its
  ''' integer.
  ''' </summary>
  Public Function AddPropertyEnum(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As System.Enum) As XtremePropertyGrid.PropertyGridItem
    ' Here the label is looked up with the enum object Title itself, not the TypeName_Member
    ' string. The description below still uses that string key.
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeEnum, pDsLocalize.GetString(Title), CInt(Value.GetType().GetField("value__").GetValue(Value)))
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      .Flags = XtremePropertyGrid.PropertyItemFlags.xtpItemHasComboButton
      With .Constraints
        For Each I As Object In [Enum].GetValues(Value.GetType)
          ' Choice texts use the bare member name (I.ToString) as the key, without the type-name
          ' prefix that the combo, list and option helpers add. Two enums sharing a member name
          ' therefore share a text.
          .Add(pDsLocalize.GetString(I.ToString), CInt(I.GetType().GetField("value__").GetValue(I)))
        Next
      End With
    End With
    Return Ris
  End Function
  ''' <summary>
  ''' The shown value is the localized Value key, and no constraints are added. Any choices have to
  ''' be added to the returned item's Constraints by the caller.
  ''' </summary>
  Public Function AddPropertyEnum(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As System.Enum, ByVal Value As String) As XtremePropertyGrid.PropertyGridItem
    Dim Ris As XtremePropertyGrid.PropertyGridItem = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count).AddChildItem(XtremePropertyGrid.PropertyItemType.xtpItemTypeEnum, pDsLocalize.GetString(Title.GetType.Name & "_" & Title.ToString), pDsLocalize.GetString(Value))
    With Ris
      .Id = Title.GetType().GetField("value__").GetValue(Title)
      .Description = pDsLocalize.GetDescription(Title.GetType.Name & "_" & Title.ToString)
      .Flags = XtremePropertyGrid.PropertyItemFlags.xtpItemHasComboButton
    End With
    Return Ris
  End Function

  ''' <summary>
  ''' Searches by the same value__ integer that the AddProperty* helpers stored as Id. The match is
  ''' unambiguous only while that number is used by a single row in the grid.
  ''' </summary>
  Public Function GetProperty(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Id As System.Enum) As XtremePropertyGrid.PropertyGridItem
    Return PropertyGrid.FindItem(CInt(Id.GetType().GetField("value__").GetValue(Id)))
  End Function

End Module
