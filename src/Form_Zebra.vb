' Partial form class, derived from Form_Pusta, that turns the two filter buttons on or off from
' the edited column's cell in the grid's first row and from the search text box. All three
' handlers take the form and grid as arguments. Starting an edit in row 0 only ever enables the
' buttons. The value-changed and end-edit handlers enable them when row 0's cell holds non-blank
' text. When that cell is blank, they disable the buttons only if the search box is also blank, so
' text in either place keeps filtering available.
Imports JK_Bibliotekax_4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form_Zebra
    Inherits JK_Bibliotekax_4.Form_Pusta

    Public _Drukarka As String
    Public _Drukarka_Godex_Adres As String
    Public _Wybrany_Typ_Dokumentu As String

    Private components As System.ComponentModel.IContainer

    Friend WithEvents DGV_Data As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Dok_EAN128 As DataGridViewTextBoxColumn
    Friend WithEvents RB_Ilosc_Fizyczna As RadioButton
    Friend WithEvents CheckBox_Dostepne As CheckBox
    Friend WithEvents RB_ZD As RadioButton
    Friend WithEvents CheckBox_Top1000 As CheckBox
    Friend WithEvents DGV_Elem_check As DataGridViewCheckBoxColumn
    Friend WithEvents DGV_Elem_LP As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_Grupa As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_Kod As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_Nazwa As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_EAN As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_EAN128 As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_EAN39 As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_CNetto As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_CBrutto As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_Cena2 As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_Kaucja As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_Ilosc As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_Etykiet As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_Opis As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_Kat As DataGridViewTextBoxColumn
    Friend WithEvents DGV_Elem_ID As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Only an edit starting in row 0 matters here, and it never disables anything, so blanking the
    ''' cell is left to the other two handlers.
    ''' </summary>
    Public Sub JK_CellBeginEdit(_form As Object, sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.RowIndex = 0 Then
            Button_FiltrujKasuj.Enabled = True
            Button_Filtruj.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Both guards make changes in row 0 itself, and any change on an empty grid, leave the buttons
    ''' untouched.
    ''' </summary>
    Public Sub JK_CellValueChanged(_form As Object, _DGV As DataGridView, sender As Object, e As DataGridViewCellEventArgs)
        If _DGV.Rows.Count > 0 Then
            If e.RowIndex > 0 Then
                ' Although the change happened in a lower row, the cell read is row 0's cell in
                ' the same column.
                If Not IsNothing(_DGV.Rows.Item(0).Cells.Item(e.ColumnIndex).Value) Then
                    If _DGV.Rows.Item(0).Cells.Item(e.ColumnIndex).Value.ToString.Trim <> "" Then
                        Button_FiltrujKasuj.Enabled = True
                        Button_Filtruj.Enabled = True
                    Else
                        If TextBox_SzukajElem.Text.Trim = "" Then
                            Button_FiltrujKasuj.Enabled = False
                            Button_Filtruj.Enabled = False
                        End If
                    End If
                Else
                    If TextBox_SzukajElem.Text.Trim = "" Then
                        Button_FiltrujKasuj.Enabled = False
                        Button_Filtruj.Enabled = False
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike the value-changed handler, this one has no row-count or row-index guard, so row 0
    ''' must exist.
    ''' </summary>
    Public Sub JK_CellEndEdit(_form As Object, _DGV As DataGridView, sender As Object, e As DataGridViewCellEventArgs)


        ' A Nothing value is passed through JK_Nothing with an empty-string second argument before
        ' trimming, so it is judged the same way as blank text.
        If JK_Nothing(_DGV.Rows.Item(0).Cells.Item(e.ColumnIndex).Value, "").ToString.Trim <> "" Then
            Button_FiltrujKasuj.Enabled = True
            Button_Filtruj.Enabled = True
        Else
            If TextBox_SzukajElem.Text.Trim = "" Then
                Button_FiltrujKasuj.Enabled = False
                Button_Filtruj.Enabled = False
            End If

        End If


    End Sub


End Class
