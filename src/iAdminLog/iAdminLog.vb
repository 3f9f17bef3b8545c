' Keeps a daily XML log in the application's Logs folder and reads and writes a DebugValue setting
' in ServerConfig.xml. Each log call reopens the file named after today's date as yyyy-MM-dd.xml.
' When that load fails, CreateNewLog writes an empty Log root first. WriteLogEntry appends Entry
' elements whose children come in the order Date, Time, Type, Source and Message, and ReadLog
' depends on that order to fill iAdminLogEntry objects.
Imports System.IO
Imports System.Xml


Public Class iAdminLog
	Public Function ReadLog() As Collection
		Dim xmlSettings As New System.Xml.XmlDocument
		Dim xmlEntry As System.Xml.XmlNode
		Dim LogEntries As System.Xml.XmlNodeList
		Dim LogEntry As New iAdminLogEntry
		Dim Entries As New Collection
		Dim idx As Integer = 0
		' With no resolver, loading fetches no external DTD or entity.
		xmlSettings.XmlResolver = Nothing
		Try
			xmlSettings.Load(Application.StartupPath & "\Logs\" & Format(Now, "yyyy-MM-dd") & ".xml")
		Catch
			CreateNewLog()
		Finally
			' Finally runs on both paths: after a good load the file is read again, and after
			' CreateNewLog the empty skeleton is read; a failure here is not caught.
			xmlSettings.Load(Application.StartupPath & "\Logs\" & Format(Now, "yyyy-MM-dd") & ".xml")
		End Try
		LogEntries = xmlSettings.SelectNodes("//Entry")
		For Each xmlEntry In LogEntries
			LogEntry = New iAdminLogEntry
			' Children are read by position, not by name, so they must keep the order
			' WriteLogEntry writes them in.
			LogEntry.EntryDate = xmlEntry.ChildNodes(0).InnerText
			LogEntry.EntryTime = xmlEntry.ChildNodes(1).InnerText
			LogEntry.EntryType = xmlEntry.ChildNodes(2).InnerText
			LogEntry.EntrySource = xmlEntry.ChildNodes(3).InnerText
			LogEntry.EntryMessage = xmlEntry.ChildNodes(4).InnerText
			' Keys are zero-based text ("0", "1", ...), while the Collection's numeric index
			' starts at 1, so key "0" is item 1.
			Entries.Add(LogEntry, CStr(idx))
			idx = idx + 1
		Next
		Return Entries
	End Function
	Public Function WriteLogEntry(ByVal Type As String, ByVal Source As String, ByVal Message As String)
		Dim xmlSettings As New System.Xml.XmlDocument
		Dim xmlField As System.Xml.XmlNode
		Dim xmlElement As System.Xml.XmlNode
		Dim xmlLog As System.Xml.XmlNode

		xmlSettings.XmlResolver = Nothing
		Try
			xmlSettings.Load(Application.StartupPath & "\Logs\" & Format(Now, "yyyy-MM-dd") & ".xml")
		Catch
			CreateNewLog()
		Finally
			xmlSettings.Load(Application.StartupPath & "\Logs\" & Format(Now, "yyyy-MM-dd") & ".xml")
		End Try

		' This is the root element that CreateNewLog writes, and each new Entry is added at its
		' end.
		xmlLog = xmlSettings.SelectSingleNode("Log")
		xmlElement = xmlSettings.CreateElement("Entry")

		xmlField = xmlSettings.CreateElement("Date")
		xmlField.AppendChild(xmlSettings.CreateTextNode(Format(Now, "MM/dd/yyyy")))
		xmlElement.AppendChild(xmlField)

		xmlField = xmlSettings.CreateElement("Time")
		xmlField.AppendChild(xmlSettings.CreateTextNode(Format(Now, "HH:mm:ss")))
		xmlElement.AppendChild(xmlField)

		xmlField = xmlSettings.CreateElement("Type")
		xmlField.AppendChild(xmlSettings.CreateTextNode(Type))
		xmlElement.AppendChild(xmlField)

		xmlField = xmlSettings.CreateElement("Source")
		xmlField.AppendChild(xmlSettings.CreateTextNode(Source))
		xmlElement.AppendChild(xmlField)

		xmlField = xmlSettings.CreateElement("Message")
		xmlField.AppendChild(xmlSettings.CreateTextNode(Message))
		xmlElement.AppendChild(xmlField)

		xmlLog.AppendChild(xmlElement)
		xmlSettings.Save(Application.StartupPath & "\Logs\" & Format(Now, "yyyy-MM-dd") & ".xml")


	End Function
	Public Function SetDebugValue(ByVal DebugValue As Boolean) As Boolean

		Dim DebugSetting As System.Xml.XmlNode
		Dim xmlSettings As New System.Xml.XmlDocument

		xmlSettings.XmlResolver = Nothing
		xmlSettings.Load(Application.StartupPath & "\ServerConfig.xml")
		DebugSetting = xmlSettings.SelectSingleNode("//DebugValue")
		' Assigning the Boolean converts it to the text "True" or "False".
		DebugSetting.InnerText = DebugValue
		xmlSettings.Save(Application.StartupPath & "\ServerConfig.xml")
		Return True
	End Function
	Public Function GetDebugValue() As String
		Dim DebugSetting As System.Xml.XmlNode
		Dim xmlSettings As New System.Xml.XmlDocument

		xmlSettings.XmlResolver = Nothing
		xmlSettings.Load(Application.StartupPath & "\ServerConfig.xml")
		DebugSetting = xmlSettings.SelectSingleNode("//DebugValue")
		' The value comes back as stored text, such as "True", not as a Boolean.
		Return (DebugSetting.InnerText)

	End Function
	Private Function CreateNewLog()
		Dim LogFile As System.IO.FileStream
		Dim LogStream As System.IO.StreamWriter
		' FileMode.Create makes or empties the file, but the Logs folder must already exist.
		LogFile = New FileStream(Application.StartupPath & "\Logs\" & Format(Now, "yyyy-MM-dd") & ".xml", System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
		LogStream = New StreamWriter(LogFile)
		' The file is created anew, so a day file that no longer loads is replaced.
		LogStream.WriteLine("<?xml version=""1.0"" encoding=""utf-8"" ?>")
		LogStream.WriteLine("<Log></Log>")
		LogStream.Flush()
		LogStream.Close()

	End Function
End Class

''' <summary>
''' Holds one entry's five fields as the text of the matching child elements.
''' </summary>
Public Class iAdminLogEntry
	Public EntryDate As String
	Public EntryTime As String
	Public EntryType As String
	Public EntrySource As String
	Public EntryMessage As String
End Class
