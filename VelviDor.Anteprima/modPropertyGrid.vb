' Fills an XtremePropertyGrid control with categories, subcategories and typed property rows,
' taking captions and descriptions from pDsLocalize with an enum member or a string as the key.
' Each enum-based helper stores the member's underlying number as the row Id, and GetProperty
' turns the same enum back into that number to find the row later. The property helpers take no
' category argument: each appends to the category at position Count of the grid's Categories. A
' caller therefore adds a category first, then its rows, in display order. The choice-style
' helpers (combo, list, option, enum) fill Constraints with every member of the value's enum type.
Imports System.Drawing
Imports System.Windows.Forms
Imports XtremePropertyGrid

Imports FenroDor.Localize


Module modPropertyGrid

#Region "Metodi e funzioni"

    'Funzione che aggiunge una categoria
    Public Function AddCategory(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum]) As PropertyGridItem
        Dim rItem As PropertyGridItem
        ' The localized text is only the visible caption; the enum itself is the key handed to
        ' pDsLocalize for both caption and description.
        rItem = PropertyGrid.AddCategory(pDsLocalize.GetString(Title))
        ' value__ is the field in which every .NET enum holds its underlying number, read here by
        ' reflection. For a member declared as 5003, the Id becomes 5003 whatever the member is
        ' called.
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)
        ' This overload always opens the category; the overload below takes Expanded to choose.
        rItem.Expanded = True
        Return rItem
    End Function

    'Funzione che aggiunge una categoria
    Public Function AddCategory(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Expanded As Boolean) As PropertyGridItem
        Dim rItem As PropertyGridItem
        rItem = PropertyGrid.AddCategory(pDsLocalize.GetString(Title))
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)
        rItem.Expanded = Expanded
        Return rItem
    End Function

    'Funzione che aggiunge una categoria
    Public Function AddCategory(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Id As Int32, ByVal Title As String) As PropertyGridItem
        ' A text title has no enum number: the caller supplies the Id, as for the subcategories below.
        Dim rItem As PropertyGridItem
        ' The Title string is the key for both the caption lookup and the description lookup.
        rItem = PropertyGrid.AddCategory(pDsLocalize.GetString(Title))
        rItem.Id = Id
        rItem.Description = pDsLocalize.GetDescription(Title)
        rItem.Expanded = True
        Return rItem
    End Function

    'Funzione che aggiunge una categoria
    Public Function AddCategory(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Id As Int32, ByVal Title As String, ByVal Expanded As Boolean) As PropertyGridItem
        Dim rItem As PropertyGridItem
        rItem = PropertyGrid.AddCategory(pDsLocalize.GetString(Title))
        rItem.Id = Id
        rItem.Description = pDsLocalize.GetDescription(Title)
        rItem.Expanded = Expanded
        Return rItem
    End Function

    'Funzione che aggiunge una subcategoria
    Public Function AddSubCategory(ByVal Category As PropertyGridItem, ByVal Title As [Enum]) As PropertyGridItem
        Dim rItem As PropertyGridItem
        ' Passing propItemCategory makes the child a nested category heading under Category rather
        ' than a value row.
        rItem = Category.AddChildItem(PropertyItemType.propItemCategory, pDsLocalize.GetString(Title))
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)
        rItem.Expanded = True
        Return rItem
    End Function

    'Funzione che aggiunge una subcategoria
    Public Function AddSubCategory(ByVal Category As PropertyGridItem, ByVal Title As [Enum], ByVal Expanded As Boolean) As PropertyGridItem
        Dim rItem As PropertyGridItem
        rItem = Category.AddChildItem(PropertyItemType.propItemCategory, pDsLocalize.GetString(Title))
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)
        rItem.Expanded = Expanded
        Return rItem
    End Function

    'Funzione che aggiunge una subcategoria
    Public Function AddSubCategory(ByVal Category As PropertyGridItem, ByVal Id As Int32, ByVal Title As String) As PropertyGridItem
        Dim rItem As PropertyGridItem
        rItem = Category.AddChildItem(PropertyItemType.propItemCategory, pDsLocalize.GetString(Title))
        rItem.Id = Id
        rItem.Description = pDsLocalize.GetDescription(Title)
        rItem.Expanded = True
        Return rItem
    End Function

    'Funzione che aggiunge una subcategoria
    Public Function AddSubCategory(ByVal Category As PropertyGridItem, ByVal Id As Int32, ByVal Title As String, ByVal Expanded As Boolean) As PropertyGridItem
        Dim rItem As PropertyGridItem
        rItem = Category.AddChildItem(PropertyItemType.propItemCategory, pDsLocalize.GetString(Title))
        rItem.Id = Id
        rItem.Description = pDsLocalize.GetDescription(Title)
        rItem.Expanded = Expanded
        Return rItem
    End Function

    'Funzione che aggiunge una proprietà
    Public Function AddProperty(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Type As XtremePropertyGrid.PropertyItemType, ByVal Title As [Enum], ByVal Value As Object) As PropertyGridItem

        Dim rItem As PropertyGridItem
        Dim Categoria As PropertyGridItem

        ' Categories.Item(Count) is the category added last, so every row goes under it; add a
        ' category before calling this or any other property helper.
        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' Type picks the kind of row the grid creates, and Value is passed through unchanged as
        ' its initial value.
        rItem = Categoria.AddChildItem(Type, pDsLocalize.GetString(Title), Value)
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)

        Return rItem

    End Function

    'Funzione che aggiunge una cartella
    Public Function AddPropertyFolder(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As Object) As PropertyGridItem

        Dim rItem As PropertyGridItem
        Dim Categoria As PropertyGridItem

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' The row is a plain string row holding Value; its folder behaviour comes only from the
        ' flag set below.
        rItem = Categoria.AddChildItem(PropertyItemType.propItemString, pDsLocalize.GetString(Title), Value)

        With rItem
            .Id = Title.GetType.GetField("value__").GetValue(Title)
            .Description = pDsLocalize.GetDescription(Title)
            ' Or merges the two bit flags, so the row keeps the editable flag as well as the
            ' folder element flag.
            .Flags = PropertyItemFlags.propItemFlagEditable Or PropertyItemFlags.propItemFlagFolderEl
        End With

        Return rItem

    End Function

    'Funzione che aggiunge un file
    Public Function AddPropertyFile(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As Object) As PropertyGridItem
        Dim rItem As PropertyGridItem
        Dim Categoria As PropertyGridItem

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' Built like the folder row above, with FileEl in place of FolderEl as the only
        ' difference.
        rItem = Categoria.AddChildItem(PropertyItemType.propItemString, pDsLocalize.GetString(Title), Value)
        With rItem
            .Id = Title.GetType.GetField("value__").GetValue(Title)
            .Description = pDsLocalize.GetDescription(Title)
            .Flags = PropertyItemFlags.propItemFlagEditable Or PropertyItemFlags.propItemFlagFileEl
        End With

        Return rItem
    End Function

    'Funzione che aggiunge una proprieta combo
    Public Function AddPropertyCombo(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As [Enum]) As PropertyGridItem
        Dim rItem As PropertyGridItem
        Dim Categoria As PropertyGridItem
        Dim I As Object

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' The shown value is the localized text of the Value member, not its number, so reading
        ' the row back yields that text.
        rItem = Categoria.AddChildItem(PropertyItemType.propItemString, pDsLocalize.GetString(Title), pDsLocalize.GetString(Value))

        With rItem
            .Id = Title.GetType.GetField("value__").GetValue(Title)
            .Description = pDsLocalize.GetDescription(Title)
            ' Editable is combined with ComboListEl here, whereas AddPropertyList sets ListEl
            ' alone.
            .Flags = PropertyItemFlags.propItemFlagEditable Or PropertyItemFlags.propItemFlagComboListEl

            With .Constraints
                ' GetValues walks every member of Value's enum type in order of underlying value,
                ' and each member's name from ToString is the localization key. Type.Missing omits
                ' the optional data argument of the COM Add call, so these choices carry text
                ' only. For example, an enum {Small=0, Large=1} yields the localized texts of
                ' "Small" and "Large".
                For Each I In [Enum].GetValues(Value.GetType)
                    .Add(pDsLocalize.GetString(I.ToString), Type.Missing)
                Next
            End With

        End With

        Return rItem
    End Function

    'Funzione che aggiunge una proprietà booleana
    Public Function AddPropertyBoolean(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As Boolean) As XtremePropertyGrid.PropertyGridItemBool
        Dim rItem As PropertyGridItemBool
        Dim Categoria As PropertyGridItem

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' The row created as propItemBool is assigned to the Bool-specific item type, so the
        ' caller gets it typed that way.
        rItem = Categoria.AddChildItem(PropertyItemType.propItemBool, pDsLocalize.GetString(Title), Value)
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)

        Return rItem
    End Function

    'Funzione che aggiunge una proprietà colore
    Public Function AddPropertyColor(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As XtremePropertyGrid.PropertyGridItemColorEditor) As XtremePropertyGrid.PropertyGridItemColor
        Dim rItem As PropertyGridItemColor
        Dim Categoria As PropertyGridItem

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' Value is a color editor object, not a Color, and is handed to the grid as the row's
        ' value.
        rItem = Categoria.AddChildItem(PropertyItemType.propItemColor, pDsLocalize.GetString(Title), Value)
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)

        Return rItem
    End Function

    'Funzione che aggiunge una stringa
    Public Function AddPropertyString(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As Object) As PropertyGridItem
        Dim rItem As PropertyGridItem
        Dim Categoria As PropertyGridItem

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        rItem = Categoria.AddChildItem(PropertyItemType.propItemString, pDsLocalize.GetString(Title), Value)
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)

        Return rItem
    End Function

    'Funzione che aggiunge un numero
    Public Function AddPropertyNumber(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As Object) As PropertyGridItem
        Dim rItem As PropertyGridItem
        Dim Categoria As PropertyGridItem

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' Only the row type differs from AddPropertyString: propItemNumber instead of
        ' propItemString.
        rItem = Categoria.AddChildItem(PropertyItemType.propItemNumber, pDsLocalize.GetString(Title), Value)
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)

        Return rItem
    End Function

    'Funzione che aggiunge una proprieta lista
    Public Function AddPropertyList(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As [Enum]) As PropertyGridItem
        Dim rItem As PropertyGridItem
        Dim Categoria As PropertyGridItem
        Dim I As Object

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' The value is shown as the choice of the same name among the Constraints below.
        rItem = Categoria.AddChildItem(PropertyItemType.propItemString, pDsLocalize.GetString(Title), pDsLocalize.GetString(Value.ToString))
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)
        ' ListEl is set without Editable, unlike the combo helper.
        rItem.Flags = PropertyItemFlags.propItemFlagListEl

        With rItem.Constraints
            For Each I In [Enum].GetValues(Value.GetType)
                .Add(pDsLocalize.GetString(I.ToString), Type.Missing)
            Next
        End With

        Return rItem
    End Function

    'Funzione che aggiunge una proprieta opzione
    Public Function AddPropertyOption(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As [Enum]) As PropertyGridItem
        Dim rItem As PropertyGridItem
        Dim Categoria As PropertyGridItem
        Dim I As Object

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' The row's initial value is the enum member itself, while each option below carries its
        ' number as data.
        rItem = Categoria.AddChildItem(PropertyItemType.propItemOption, pDsLocalize.GetString(Title), Value)
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)

        With rItem.Constraints
            For Each I In [Enum].GetValues(Value.GetType)
                ' Each choice pairs a localized name with its number; members Off=0 and On=4 add
                ' (Off's text, 0) and (On's text, 4). CInt throws OverflowException for a member
                ' whose underlying value is outside the Int32 range.
                .Add(pDsLocalize.GetString(I.ToString), CInt(I.GetType.GetField("value__").GetValue(I)))
            Next
        End With

        Return rItem
    End Function

    'Funzione che aggiunge una proprieta enum
    Public Function AddPropertyEnum(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Title As [Enum], ByVal Value As [Enum]) As PropertyGridItem
        Dim rItem As PropertyGridItem
        Dim Categoria As PropertyGridItem
        Dim I As Object

        Categoria = PropertyGrid.Categories.Item(PropertyGrid.Categories.Count)
        ' The initial value is the number of Value, the same form as the data of each constraint
        ' below. With the Off/On example and Value = On, the row starts at 4.
        rItem = Categoria.AddChildItem(PropertyItemType.propItemEnum, pDsLocalize.GetString(Title), CInt(Value.GetType.GetField("value__").GetValue(Value)))
        rItem.Id = Title.GetType.GetField("value__").GetValue(Title)
        rItem.Description = pDsLocalize.GetDescription(Title)
        ' Same list flag as AddPropertyList, but here each choice also carries its number.
        rItem.Flags = PropertyItemFlags.propItemFlagListEl

        With rItem.Constraints
            For Each I In [Enum].GetValues(Value.GetType)
                .Add(pDsLocalize.GetString(I.ToString), CInt(I.GetType.GetField("value__").GetValue(I)))
            Next
        End With

        Return rItem
    End Function


    Public Function GetProperty(ByRef PropertyGrid As AxXtremePropertyGrid.AxPropertyGrid, ByVal Id As [Enum]) As PropertyGridItem

        ' The enum is converted exactly as the Add helpers set Id, so passing the member used to
        ' build a row finds that row. Members of different enums that share a number, such as two
        ' valued 5003, give the same lookup key.
        Return PropertyGrid.FindItem(CInt(Id.GetType.GetField("value__").GetValue(Id)))

    End Function

#End Region
End Module
