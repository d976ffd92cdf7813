' Selects the first combo entry whose CItemObject id equals setting. Any item that is not a
' CItemObject makes the cast throw, and when nothing matches the current selection is left as it
' was.
Option Strict On
Option Explicit On

Module commonl

    Public Sub SetCombo(ByRef cmb As Windows.Forms.ComboBox, ByVal setting As Integer)
        Dim count As Integer = cmb.Items.Count
        Dim index As Integer
        Dim item As CItemArray.CItemObject

        For index = 0 To count - 1
            item = CType(cmb.Items.Item(index), CItemArray.CItemObject)
            If item.id = setting Then
                cmb.SelectedIndex = index
                Exit Sub
            End If
        Next

    End Sub

End Module
