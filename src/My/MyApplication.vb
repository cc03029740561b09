' Handles three application events, all acting on the shared MenuForm. At startup it copies the
' InstantMenu setting onto MenuForm. A later launch raises StartupNextInstance, which stops
' MenuForm's Timer1, moves the form to the screen's top edge and activates it. An unhandled
' exception removes the global mouse hook, shows the message, writes a report to the desktop, then
' exits.
Namespace My
	Partial Friend Class MyApplication
		Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

            'Minimize at Window Start
            If My.Settings.InstantMenu = True Then
                ' The value is set before MenuForm's own startup code reads it.
                MenuForm.InstantMenu = True
            Else
                MenuForm.InstantMenu = False
            End If
		End Sub
		Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) _
		Handles Me.StartupNextInstance

			'Next Instance Script
			MenuForm.Timer1.Enabled = False
			' A Top of zero places the form at the screen's top edge.
			MenuForm.Top = 0
			MenuForm.Activate()
		End Sub

		Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException

			'Unhandled Exception Report Creator
			MenuForm.globalMouse.RemoveHook(False)
			MessageBox.Show("Unhandled exception accrued in the application!" & Environment.NewLine _
			                & "The application will exit. We are sorry for the inconvenience!" & vbNewLine _
			                & vbNewLine & e.Exception.Message, "Screen Shot Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

			Dim ExMessageString As String
			Dim FileLocationString As String = My.Computer.FileSystem.SpecialDirectories.Desktop & "\ErrorReport.txt"
			ExMessageString = "Screen Shot Error Report" & Environment.NewLine
			ExMessageString = ExMessageString & "Date: " & Now & Environment.NewLine & Environment.NewLine
			ExMessageString = ExMessageString & "Error Message: " & Environment.NewLine & e.Exception.Message & Environment.NewLine & Environment.NewLine
			ExMessageString = ExMessageString & "Source: " & Environment.NewLine & e.Exception.Source & Environment.NewLine & Environment.NewLine
			ExMessageString = ExMessageString & "StackTrace: " & Environment.NewLine & e.Exception.StackTrace
			' Passing False overwrites the file, so only the latest report survives.
			My.Computer.FileSystem.WriteAllText(FileLocationString, ExMessageString, False)

			' Forces shutdown after the report, rather than letting execution continue.
			e.ExitApplication = True
		End Sub
	End Class
End Namespace
