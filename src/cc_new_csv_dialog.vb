''' <summary>
''' Collects a name and type for a new CSV, stores them in init.g_new_csv_name and
''' init.g_new_csv_type, and closes with DialogResult OK so the caller reads them; Cancel closes
''' without storing anything. On load the dialog sits 100 pixels below the main form's cc_new_csv
''' control.
''' </summary>
Public Class cc_new_csv_dialog

#Region "Events"

    '---------------------------------------------------------------------------------------------
    Private Sub cc_new_csv_dialog_Load( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) _
     Handles MyBase.Load
        '---------------------------------------------------------------------------------------------

        Me.Location = init.frmMODBuilder.Location + _
          init.frmMODBuilder.cc_new_csv.Location + New System.Drawing.Point(0, 100)

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' An empty name keeps the dialog open, but whitespace-only text passes this check.
        If new_csv_name.Text = "" Then
            utility.warning_popup("You must enter a CSV name")
        Else
            init.g_new_csv_name = new_csv_name.Text

            ' If no option is checked, g_new_csv_type keeps its previous value.
            If new_sp_map.Checked = True Then
                init.g_new_csv_type = "sp"
            ElseIf new_mp_map.Checked = True Then
                init.g_new_csv_type = "mp"
            ElseIf new_csv_blank.Checked = True Then
                init.g_new_csv_type = "blank"
            End If

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

End Class
