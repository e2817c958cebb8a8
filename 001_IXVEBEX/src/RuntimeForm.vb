''' <summary>
''' Finestre create a runtime per mostrare dati senza una maschera progettata.
''' </summary>
Public Class RuntimeForm
    ''' <summary>Apre una finestra (non modale) intitolata Title con la tabella in una griglia di sola lettura.</summary>
    Public Shared Function CrateNewDataGridForm(ByVal Title As String, ByVal Table As DataTable) As Form
        Dim frm As New Form With {.Text = Title, .Width = 900, .Height = 600, .StartPosition = FormStartPosition.CenterScreen}
        frm.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .DataSource = Table})
        frm.Show()
        Return frm
    End Function
End Class
