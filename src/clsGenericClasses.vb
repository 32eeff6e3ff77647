''' <summary>
''' Nests ListComboboxItem, a ListViewItem that carries a display string, an integer index and an
''' optional image key. Its constructor copies the display string into the item's Text.
''' </summary>
Public Class clsGenericClasses
Public Class ListComboboxItem
    Inherits ListViewItem
    Public strItemData As String
    Public intItemIndex As Integer
    Public strImageKey As String

    Sub New(ByVal ShowText As String, ByVal Intg As Integer, Optional ByVal imgKey As String = "")
        strItemData = ShowText
        strImageKey = imgKey
        intItemIndex = Intg
        Me.Text = strItemData
    End Sub
End Class
End Class
