''' <summary>
''' Ribbon button handlers for a print dialog. Button1 closes the log list form. Button2 builds a
''' path from the first selected grid row (folder in cell 2, name in cell 0) and passes it, with 7
''' and "Segoe UI", to Files.PrintTextFile. The status label returns to "Pending..." whether or not
''' a row was selected.
''' </summary>
Class PrintForm
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button1.Click
		PrintLogfrm.Close()
	End Sub
	
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button2.Click
		
		If PrintLogfrm.LogFileGrid.SelectedRows.Count <> 0 Then
			Label2.Content = "Printing..."
			Files.PrintTextFile(PrintLogfrm.LogFileGrid.SelectedRows(0).Cells(2).Value.ToString & "\" & PrintLogfrm.LogFileGrid.SelectedRows(0).Cells(0).Value.ToString, 7, "Segoe UI")
		End If
		Label2.Content = "Pending..."
	End Sub
	
End Class
