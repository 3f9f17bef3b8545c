' Reads management data from the computer named in servName through WMI scripting monikers and
' writes it as plain text into servResult, then saves that text to a log beside the executable.
' When both servNamespace and servClass hold text, it dumps every property of every instance of
' that one class and stops. Otherwise it runs a fixed survey of WMI settings, providers, the
' namespaces under root with their classes, the computer system and each network adapter
' configuration. On Error Resume Next keeps the handler running past a failing call, and the
' repeated Err checks turn each failure into an ERROR line in the same text. Because servResult is
' both the display and the buffer, the log holds what the box showed at the moment it was written.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports System.Security
Imports System.Security.Permissions
Imports System.Net
Partial Public Class Main
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs one of two reports per click. The class report returns early, so the survey below runs
	''' only when the namespace box or the class box is empty. Both paths end by writing the log and
	''' restoring the cursor, and the error mode set below keeps any exception from leaving the
	''' handler.
	''' </summary>
	Private Sub servEval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles servEval.Click
		' Loop index for the AutorecoverMofs array in the settings section; nothing else here uses
		' it.
		Dim i As Integer = 0

	    ' With Resume Next, a failing statement is skipped and its details are left in Err, so the
	    ' code must poll Err itself. A failed GetObject or query leaves its variable Nothing, and
	    ' every later call on that variable fails again. That is why one missing connection
	    ' produces a run of ERROR lines instead of stopping the report.
	    On Error Resume Next
		' Set before any remote call because the WMI calls below run on the UI thread and can take
		' a while. Both exits reset it, and Resume Next lets execution reach them even after
		' failures.
		Cursor = Cursors.WaitCursor
		' Starts from an empty box so the log written at the end contains only this run; every
		' later step appends to Text rather than assigning it.
		servResult.Text = ""

		'Namespace and class specified
		If servNamespace.Text <> "" And servClass.Text <> "" Then

			Dim objClasses As Object
			' Moniker example: server SRV01, namespace cimv2 and class Win32_Service give
			' winmgmts:{impersonationLevel=impersonate}!//SRV01/root/cimv2:Win32_Service, and
			' Instances_ on that class object returns the collection of its instances. The
			' namespace box is always prefixed with root/, so it takes a path below root such as
			' cimv2, not root/cimv2.
			objClasses = GetObject("winmgmts:{impersonationLevel=impersonate}!//" & servName.Text & "/root/" & servNamespace.Text & ":" & servClass.Text).Instances_

			' This check recurs after nearly every step: it appends Number, Source, Erl and
			' Description as one ERROR line and then clears Err. The colon puts Err.Clear inside
			' the single-line If, so it runs only on error. Clearing is what stops the same
			' failure from being reported again by the next check.
			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' A second connection, to the namespace rather than to the class, is used so that Get
			' can fetch the class definition. The properties_ list of that definition supplies the
			' names printed for each instance.
			Dim objNamespace As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & servName.Text & "\root\" & servNamespace.Text)

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' If the class name is not found in the namespace, this call fails, the check below
			' reports it, and the property loop has no definition to work from.
			Dim objClassItem As Object = objNamespace.Get(servClass.Text)

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Appended, so error lines written by the three checks above stay in the box and the log.
			servResult.Text = servResult.Text & "----- " & servClass.Text & " Results -----" & vbCrLf

			' Every instance is printed against the same property list taken from the class
			' definition, so names appear in one fixed order for each instance. A class with two
			' instances and three properties yields six Name: value lines, with no separator
			' between instances. A class with no instances leaves only the header.
			For Each objClassInstance In objClasses

				For Each property_ In objClassItem.properties_

					' Each value is looked up on the instance by the name taken from the
					' definition. A value that the & operator cannot turn into text, such as an
					' array property, raises an error. That property's line is then skipped, and
					' the check below writes an ERROR line in its place.
					servResult.Text = servResult.Text & property_.Name & ": " & objClassInstance.Properties_(property_.Name).Value & vbCrLf

					' Checked inside the inner loop so the ERROR line lands next to the property
					' that failed rather than after the whole dump.
					If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

				Next

			Next

			' Picks up any error still pending after both loops, such as one raised while
			' enumerating a collection that was never created.
			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			'Write results to the log
			Dim file As StreamWriter = New StreamWriter(Application.StartupPath() & "\" & servClass.Text & ".log")

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Writes the box as it stands now. Errors from this write or from Close are appended
			' to the box afterwards, so they appear on screen but not in the file. The path-only
			' StreamWriter constructor above creates the file, or overwrites an earlier log with
			' the same class name.
			file.Write(servResult.Text)

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Close flushes the buffered text to disk. If the constructor failed, file is Nothing,
			' and both Write and Close raise errors that the checks report.
			file.Close()

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Reset here because the Exit Sub below leaves before the reset at the end of the
			' survey path.
			Cursor = Cursors.Default

			' Leaves so that the full survey below runs only when the class report was not
			' requested.
			Exit Sub

		End If

		' Reached only when one or both of the namespace and class boxes were empty; filling just
		' one of them runs the full survey, not a partial class report.
		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		' The root connection is used only for the __NAMESPACE query; settings, providers,
		' computer and adapter data all come from root\cimv2 below. Both connections are made up
		' front, so a server that cannot be reached yields ERROR lines in every section while the
		' report still runs to the end.
		Dim objRootNamespace As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & servName.Text & "\root")

		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		Dim objCimv2Namespace As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & servName.Text & "\root\cimv2")

		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		'Enumerate WMI settings
		servResult.Text = servResult.Text & "----- Enumerate WMI Settings -----" & vbCrLf
		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		' WQL query on root\cimv2. The result is a collection, so the loop below prints one block
		' for each Win32_WMISetting instance returned.
		Dim objWMIInstances As Object = objCimv2Namespace.ExecQuery("Select * from Win32_WMISetting")

		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		' Each property is read in its own statement followed by its own check. A property that
		' fails to read or convert costs only its own line, and the rest of the block is still
		' printed.
		For Each objWMIInstance In objWMIInstances

			servResult.Text = servResult.Text & "Default namespace: " & objWMIInstance.ASPScriptDefaultNamespace & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Interval and time values are printed exactly as returned, with no conversion or
			' formatting.
			servResult.Text = servResult.Text & "Backup interval: " & objWMIInstance.BackupInterval & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Last backup: " & objWMIInstance.BackupLastTime & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Build version: " & objWMIInstance.BuildVersion & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Repository directory: " & objWMIInstance.DatabaseDirectory & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Boolean settings such as EnableEvents print as True or False through the string
			' conversion done by &.
			servResult.Text = servResult.Text & "Enable events: " & objWMIInstance.EnableEvents & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "High threshold on client objects: " & objWMIInstance.HighThresholdOnClientObjects & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "High threshold on events: " & objWMIInstance.HighThresholdOnEvents & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Installation folder: " & objWMIInstance.InstallationDirectory & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Logging folder: " & objWMIInstance.LoggingDirectory & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Logging level: " & objWMIInstance.LoggingLevel & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Low threshold on client objects: " & objWMIInstance.LowThresholdOnClientObjects & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Low threshold on events: " & objWMIInstance.LowThresholdOnEvents & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Size, threshold and wait values are printed as raw values with no unit conversion.
			servResult.Text = servResult.Text & "Maximum log file size: " & objWMIInstance.MaxLogFileSize & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Maximum wait time on client objects: " & objWMIInstance.MaxWaitOnClientObjects & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Maximum wait time on events: " & objWMIInstance.MaxWaitOnEvents & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "MOF Self-install folder: " & objWMIInstance.MofSelfInstallDirectory & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' UBound gives the last index, so an array of three names gives i = 0, 1, 2 and three
			' Autorecover MOF lines. A zero-length array gives UBound -1 and no lines. A value
			' that is not an array makes UBound raise an error, which the checks report.
			For i = 0 To UBound(objWMIInstance.AutorecoverMofs)

				' Checked at the top of each pass so an error left over from evaluating the array
				' bound is reported before the first value is appended.
				If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

				servResult.Text = servResult.Text & "Autorecover MOF: " & objWMIInstance.AutorecoverMofs(i) & vbCrLf

				If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			Next

		Next

		' Catches any error still pending after the settings loop, such as one raised by
		' enumerating a collection that a failed query left unset.
		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear


		' Blank line separating report sections; the same pattern recurs before each header below.
		servResult.Text = servResult.Text & vbCrLf

		'List Win32 providers
		servResult.Text = servResult.Text & "----- Enumerate WMI Providers -----" & vbCrLf
		' InstancesOf returns the __Win32Provider instances registered in root\cimv2; only each
		' provider's name is printed, one per line.
		Dim objProviders As Object = objCimv2Namespace.InstancesOf("__Win32Provider")

		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		For Each objProvider In objProviders

			servResult.Text = servResult.Text & objProvider.Name & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		Next

		servResult.Text = servResult.Text & vbCrLf

		servResult.Text = servResult.Text & "----- Enumerating WMI Namespaces -----" & vbCrLf

		' __NAMESPACE instances in a namespace are its direct children. So this lists only the
		' namespaces one level below root, such as cimv2, and deeper namespaces are neither listed
		' nor enumerated below.
		Dim objNamespaces As Object = objRootNamespace.ExecQuery("Select * from __NAMESPACE")

		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		' The same collection is walked twice: first to list every name together, then in the next
		' loop to dump each namespace's classes. That keeps the short list at the top of this
		' section.
		For Each namespace_ In objNamespaces

			' The top-of-loop check reports an error pending from the query or from advancing to
			' this element.
			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & namespace_.Name & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		Next

		' Second pass over the result of the single __NAMESPACE query. It relies on the collection
		' being enumerable again instead of running the query a second time.
		For Each namespace_ In objNamespaces

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Each namespace gets its own header, so its class list can be told apart from the
			' next one in the box and the log.
			servResult.Text = servResult.Text & vbCrLf & "----- Enumerating " & namespace_.Name & " Namespace -----" & vbCrLf

			' Opens a fresh connection for each child namespace by appending its Name to root, for
			' example root\cimv2. SubclassesOf with no arguments then enumerates the class
			' definitions there. A connection failure on one namespace is reported, and the loop
			' moves on to the next.
			Dim objClassEnumerator As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & servName.Text & "\root\" & namespace_.Name).SubclassesOf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			For Each class_ In objClassEnumerator

				' Path_.Class is the class name of each definition. Every append rebuilds the
				' whole Text string, so the cost of this section grows with the total length of
				' the report so far.
				servResult.Text = servResult.Text & class_.Path_.Class & vbCrLf

				If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			Next

			' Reports an error left by enumerating this namespace's classes before moving to the
			' next namespace.
			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		Next

		servResult.Text = servResult.Text & vbCrLf

		servResult.Text = servResult.Text & "----- Enumerate Computer Properties -----" & vbCrLf

		' No check follows this query. An error from it is picked up by whichever check runs next:
		' the one at the top of the loop body, or the one after the loop.
		Dim objComputerInstances As Object = objCimv2Namespace.ExecQuery("Select * from Win32_ComputerSystem")

		'Loop through computers
		For Each objComputer In objComputerInstances

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Properties are printed in alphabetical order as Name: value, using whatever value
			' WMI returns. Dates such as InstallDate keep their raw form.
			servResult.Text = servResult.Text & "BootupState: " & objComputer.BootupState & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Caption: " & objComputer.Caption & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' The time zone value is printed as returned, with no conversion.
			servResult.Text = servResult.Text & "CurrentTimeZone: " & objComputer.CurrentTimeZone & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DaylightInEffect: " & objComputer.DaylightInEffect & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Description: " & objComputer.Description & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Domain: " & objComputer.Domain & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Numeric values such as DomainRole and PowerState are printed as returned; nothing
			' maps codes to names.
			servResult.Text = servResult.Text & "DomainRole: " & objComputer.DomainRole & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "InstallDate: " & objComputer.InstallDate & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Manufacturer: " & objComputer.Manufacturer & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Model: " & objComputer.Model & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Name: " & objComputer.Name & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "NameFormat: " & objComputer.NameFormat & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "NetworkServerModeEnabled: " & objComputer.NetworkServerModeEnabled & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "NumberOfProcessors: " & objComputer.NumberOfProcessors & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "PartOfDomain: " & objComputer.PartOfDomain & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "PowerState: " & objComputer.PowerState & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "PrimaryOwnerContact: " & objComputer.PrimaryOwnerContact & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "PrimaryOwnerName: " & objComputer.PrimaryOwnerName & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Roles is an array, so Join combines it into one line; for example, {A, B} gives
			' Roles: A, B. If the value is not an array, Join fails, the line is skipped, and an
			' ERROR line takes its place.
			servResult.Text = servResult.Text & "Roles: " & Join(objComputer.Roles, ", ") & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Status: " & objComputer.Status & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "SupportContactDescription: " & objComputer.SupportContactDescription & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "SystemType: " & objComputer.SystemType & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Memory size is printed as returned, with no scaling.
			servResult.Text = servResult.Text & "TotalPhysicalMemory: " & objComputer.TotalPhysicalMemory & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "UserName: " & objComputer.UserName & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Workgroup: " & objComputer.Workgroup & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		Next

		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		servResult.Text = servResult.Text & vbCrLf

		servResult.Text = servResult.Text & "----- Enumerate Network Properties -----" & vbCrLf

		'Network adapters
		Dim objNetworkAdapterConfigs As Object = objCimv2Namespace.ExecQuery("Select * from Win32_NetworkAdapterConfiguration")

		' Reports a failed adapter query. If it failed, the loop below has no collection to walk,
		' and the next check that runs reports that too.
		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		'Loop through adapters
		For Each objNetworkAdapterConfig In objNetworkAdapterConfigs

			' The top-of-body check catches an error raised while advancing to the next adapter.
			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & ""

			servResult.Text = servResult.Text & "Caption: " & objNetworkAdapterConfig.Caption & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Array-valued settings are joined with a comma and a space. For adapters on which
			' these arrays are not set, Join fails, so such adapters can show several ERROR lines
			' in place of the array lines.
			servResult.Text = servResult.Text & "DefaultIPGateway: " & Join(objNetworkAdapterConfig.DefaultIPGateway, ", ") & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "Description: " & objNetworkAdapterConfig.Description & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DHCPEnabled: " & objNetworkAdapterConfig.DHCPEnabled & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DHCPLeaseExpires: " & objNetworkAdapterConfig.DHCPLeaseExpires & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DHCPLeaseObtained: " & objNetworkAdapterConfig.DHCPLeaseObtained & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DHCPServer: " & objNetworkAdapterConfig.DHCPServer & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DNSDomain: " & objNetworkAdapterConfig.DNSDomain & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DNSDomainSuffixSearchOrder: " & Join(objNetworkAdapterConfig.DNSDomainSuffixSearchOrder, ", ") & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DNSEnabledForWINSResolution: " & objNetworkAdapterConfig.DNSEnabledForWINSResolution & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DNSHostName: " & objNetworkAdapterConfig.DNSHostName & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DNSServerSearchOrder: " & Join(objNetworkAdapterConfig.DNSServerSearchOrder, ", ") & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "DomainDNSRegistrationEnabled: " & objNetworkAdapterConfig.DomainDNSRegistrationEnabled & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "FullDNSRegistrationEnabled: " & objNetworkAdapterConfig.FullDNSRegistrationEnabled & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Joined the same way as the other array properties, so two addresses a and b print as
			' IPAddress: a, b.
			servResult.Text = servResult.Text & "IPAddress: " & Join(objNetworkAdapterConfig.IPAddress, ", ") & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "IPEnabled: " & objNetworkAdapterConfig.IPEnabled & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "IPFilterSecurityEnabled: " & objNetworkAdapterConfig.IPFilterSecurityEnabled & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "IPPortSecurityEnabled: " & objNetworkAdapterConfig.IPPortSecurityEnabled & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' The three IPSec lists also go through Join, and each prints on one line whatever its
			' array holds.
			servResult.Text = servResult.Text & "IPSecPermitIPProtocols: " & Join(objNetworkAdapterConfig.IPSecPermitIPProtocols, ", ") & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "IPSecPermitTCPPorts: " & Join(objNetworkAdapterConfig.IPSecPermitTCPPorts, ", ") & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "IPSecPermitUDPPorts: " & Join(objNetworkAdapterConfig.IPSecPermitUDPPorts, ", ") & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "IPSubnet: " & Join(objNetworkAdapterConfig.IPSubnet, ", ") & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "IPUseZeroBroadcast: " & objNetworkAdapterConfig.IPUseZeroBroadcast & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "MACAddress: " & objNetworkAdapterConfig.MACAddress & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "MTU: " & objNetworkAdapterConfig.MTU & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "NumForwardPackets: " & objNetworkAdapterConfig.NumForwardPackets & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "ServiceName: " & objNetworkAdapterConfig.ServiceName & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "TcpipNetbiosOptions: " & objNetworkAdapterConfig.TcpipNetbiosOptions & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "TcpMaxConnectRetransmissions: " & objNetworkAdapterConfig.TcpMaxConnectRetransmissions & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "TcpMaxDataRetransmissions: " & objNetworkAdapterConfig.TcpMaxDataRetransmissions & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "TcpNumConnections: " & objNetworkAdapterConfig.TcpNumConnections & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "TcpUseRFC1122UrgentPointer: " & objNetworkAdapterConfig.TcpUseRFC1122UrgentPointer & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "TcpWindowSize: " & objNetworkAdapterConfig.TcpWindowSize & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "WINSEnableLMHostsLookup: " & objNetworkAdapterConfig.WINSEnableLMHostsLookup & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "WINSHostLookupFile: " & objNetworkAdapterConfig.WINSHostLookupFile & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "WINSPrimaryServer: " & objNetworkAdapterConfig.WINSPrimaryServer & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "WINSScopeID: " & objNetworkAdapterConfig.WINSScopeID & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			servResult.Text = servResult.Text & "WINSSecondaryServer: " & objNetworkAdapterConfig.WINSSecondaryServer & vbCrLf

			If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

			' Blank line after each adapter block, so adapters stay visually separated in the box
			' and the log.
			servResult.Text = servResult.Text & vbCrLf

		Next

		' Reports an error pending after the last adapter before the log is written, so that error
		' still reaches the file.
		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		'Write results to the log
		Dim reportFile As StreamWriter = New StreamWriter(Application.StartupPath() & "\" & servName.Text & ".log")

		' The survey log is named after the server box text, while the class report uses the class
		' box text. Both go in the executable's folder and replace any existing file of that name.
		' An empty server box gives a file named just .log.
		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		' Writes the report as it stands. The only lines that can follow in the box are ERROR
		' lines from this write and from the close.
		reportFile.Write(servResult.Text)

		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf : Err.Clear

		' Close flushes and releases the file. If the constructor failed, reportFile is Nothing,
		' and this call and the Write above each add an ERROR line.
		reportFile.Close()

		' This last check adds an extra blank line. As with the two checks before it, what it
		' appends shows only in the box, because the file has already been written.
		If Err.Number <> 0 Then servResult.Text = servResult.Text & "ERROR - Number: " & Err.Number & " Source: " & Err.Source & " Line: " & Err.Erl & " Description:" & Err.Description & vbCrLf & vbCrLf : Err.Clear

		' Restores the cursor set at the start; Resume Next lets execution reach this point after
		' errors as well.
		Cursor = Cursors.Default

	End Sub
End Class
