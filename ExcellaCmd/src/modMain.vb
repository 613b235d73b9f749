' Reads command-line arguments, validates the command against a fixed list, and calls the matching
' method on an object reached over .NET Remoting through an IPC URL. Main takes the first
' argument, lowercased, as the command and the rest as parameters, then passes both to
' SendCommand. SendCommand registers the remote type, creates the proxy in a module field and
' dispatches to one Command method per command. Any exception raised after that point is caught
' and reported. All console output goes to standard error.
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.Runtime.Remoting
Imports System.Threading

Module modMain
	
	''' <summary>
	''' Holds the remote proxy, which SendCommand assigns before calling any Command method, so
	''' those methods depend on that order.
	''' </summary>
	Private WithEvents m_ewaApi As ExcellaWedge.ExcellaWedgeAPI
	Private m_areChequeScanned As New AutoResetEvent(False)
	Private m_areMsrRead As New AutoResetEvent(False)
	Private m_strTrack1 As String
	Private m_strTrack2 As String
	Private m_strTrack3 As String

	Public Sub Main()
		
		Dim arrCommandLine As New List(Of String)
		Dim strCommand As String
		Dim strActualCommand As String = Nothing
		Dim arrParams As New List(Of String)
		
		Console.Error.WriteLine("------------------------------------------")
		Console.Error.WriteLine("Excella Wedge Utility command line client.")
		Console.Error.WriteLine("------------------------------------------")
		Console.Error.WriteLine("")
		
		arrCommandLine.AddRange(Environment.GetCommandLineArgs)
		' Element 0 of GetCommandLineArgs is the program path, so removing it leaves only the
		' user's arguments.
		arrCommandLine.RemoveAt(0)
		
		If arrCommandLine.Count = 0 Then
			
			DisplayUsage
			Return
			
		Else
			
			' A "/?" or "-?" anywhere in the arguments shows usage and stops, even after a
			' command: "exit /?" sends nothing.
			Do While arrCommandLine.Count <> 0
				
				strCommand = arrCommandLine(0)
				arrCommandLine.RemoveAt(0)
				
				Select Case strCommand
					
					Case "/?", "-?"
						
						DisplayUsage
						Return
						
				End Select
				
				If strActualCommand Is Nothing Then
					
					' Only the command is lowercased, and parameters keep their case. For
					' "SetConfig a.xml b.is c.is" the command is "setconfig" and the parameters
					' are a.xml, b.is and c.is.
					strActualCommand = strCommand.ToLower
					
				Else
					
					arrParams.Add(strCommand)
					
				End If
				
			Loop
			
		End If
		
		If strActualCommand Is Nothing Then
			
			Console.Error.WriteLine("Error: Command not specified.")
			Console.Error.WriteLine()
			DisplayUsage
			Return
			
		End If

		Select Case strActualCommand
			
			' Any command added here also needs a Case in SendCommand. That Select has no Case
			' Else, so an unmatched command would still print the success message.
			Case "config", "exit", "reload", "license", "licenseenterprise", "setconfig"
				
				SendCommand(strActualCommand, arrParams)
				
			Case Else
				
				Console.Error.WriteLine("Error: Unknown command """ & strActualCommand & """.")
				Console.Error.WriteLine()
				DisplayUsage
				Return
				
		End Select
		
	End Sub
	
	Private Sub DisplayUsage
	
		Console.Error.WriteLine("Sends commands to a running instance of the Excella Wedge Utility.")
		Console.Error.WriteLine("")
		Console.Error.WriteLine("EXCELLACMD command [params]")
		Console.Error.WriteLine("")
		Console.Error.WriteLine("  command      Command to send to the wedge.")
		Console.Error.WriteLine("")
		Console.Error.WriteLine("Available commands:")
		Console.Error.WriteLine("  config       Show the wedge configuration screen.")
		Console.Error.WriteLine("  exit         Close the wedge utility.")
		Console.Error.WriteLine("  reload       Reload the wedge configuration.")
		Console.Error.WriteLine("  setconfig    Upload a new configuration file and apply it.")
		Console.Error.WriteLine("                 Parameter 1 is the XML config file name to upload.")
		Console.Error.WriteLine("                 Parameter 2 is the .IMAGESAFE config file name for cheques.")
		Console.Error.WriteLine("                 Parameter 3 is the .IMAGESAFE config file name for the MSR.")
		Console.Error.WriteLine("  license      Add a licence to the application.")
		Console.Error.WriteLine("                 Parameter 1 is the device serial number.")
		Console.Error.WriteLine("                 Parameter 2 is the licence key.")
		
	End Sub
	
	Private Sub SendCommand(strCommand As String, lstParams As List(Of String))
		
		Try
									
			Dim chcClientChannel As New IpcClientChannel
			' Registering the type makes the New on the next line produce a proxy to the object at
			' this IPC URL instead of a local instance, so this call must come first.
			RemotingConfiguration.RegisterWellKnownClientType(GetType(ExcellaWedge.ExcellaWedgeAPI), "ipc://ExcellaWedge/API")
			m_ewaApi = New ExcellaWedge.ExcellaWedgeAPI
			
			Select Case strCommand.ToLower
				
				Case "config"
					
					CommandConfig(lstParams)
					
				Case "exit"
					
					CommandExit(lstParams)
					
				Case "reload"
					
					CommandReload(lstParams)
					
				Case "setconfig"
					
					CommandSetConfig(lstParams)
					
				Case "license"
					
					CommandLicense(lstParams)
					
				Case "licenseenterprise"
					
					CommandLicenseEnterprise(lstParams)
					
			End Select
			
			' Reached only when the dispatched call returns without throwing.
			Console.Error.WriteLine("Command completed successfully.")
			
		Catch excError As Exception
			
			' Only one level of inner exception is printed, which is often where the real cause of
			' a remoting failure sits.
			Console.Error.WriteLine("Error: " & excError.GetType.Name & " - " & excError.Message)
			
			If excError.InnerException IsNot Nothing Then
				
				Console.Error.WriteLine("  Error: " & excError.InnerException.GetType.Name & " - " & excError.InnerException.Message)
				
			End If
			
		End Try
		
	End Sub
	
	Private Sub CommandConfig(lstParams As List(Of String))
		
		m_ewaApi.ShowConfigurationDialog
        
	End Sub
	
	Private Sub CommandExit(lstParams As List(Of String))

		m_ewaApi.ExitWedge
		' Blocks until the wedge has given up its named mutexes, so the command only finishes once
		' the wedge has closed.
		WaitForAppExit()
		
	End Sub
	
	Private Sub CommandReload(lstParams As List(Of String))
		
		m_ewaApi.ReloadConfiguration
		
	End Sub
	
	Private Sub CommandSetConfig(lstParams As List(Of String))
		
		Dim strConfigXml As String
		Dim strChequeFormat As String
		Dim strMsrFormat As String
		
		' Parameters are read by position, so fewer than three throws an
		' ArgumentOutOfRangeException that SendCommand reports. Each file is read whole on this
		' side and sent as text.
		strConfigXml = System.IO.File.ReadAllText(lstParams(0))
		strChequeFormat = System.IO.File.ReadAllText(lstParams(1))
		strMsrFormat = System.IO.File.ReadAllText(lstParams(2))
		
		m_ewaApi.UploadConfiguration(strConfigXml, strChequeFormat, strMsrFormat)

	End Sub
	
	Private Sub CommandLicense(lstParams As List(Of String))
		
		' Expects two parameters: the serial number first, then the key.
		m_ewaApi.ApplyLicence(lstParams(0), lstParams(1))
		
	End Sub
	
	Private Sub CommandLicenseEnterprise(lstParams As List(Of String))
		
		' Uses the single-argument overload with only the first parameter.
		m_ewaApi.ApplyLicence(lstParams(0))
		
	End Sub

	Private Sub WaitForAppExit()
		
		' Passing False means creating these handles does not take ownership. Global\ names a
		' mutex visible across sessions, while Local\ names one limited to the current session.
		Dim mMutexGlobal As New Mutex(False, "Global\ExcellaWedge")
		Dim mMutexLocal As New Mutex(False, "Local\ExcellaWedge")

		' Polls each mutex in turn with a zero timeout every 100 ms and stops only once both have
		' been taken, meaning the wedge no longer holds either. There is no time limit, so this
		' waits indefinitely while the wedge keeps running. Each is taken once and released again.
		Do While mMutexGlobal.WaitOne(TimeSpan.Zero, True) = False
			Thread.Sleep(100)
		Loop
		Do While mMutexLocal.WaitOne(TimeSpan.Zero, True) = False
			Thread.Sleep(100)
		Loop
		
		' ReleaseMutex must run on the thread that acquired the mutex, which holds here because
		' both waits ran on this thread.
		mMutexGlobal.ReleaseMutex
		mMutexLocal.ReleaseMutex
		mMutexGlobal.Close
		mMutexLocal.Close
		
	End Sub
	
End Module
