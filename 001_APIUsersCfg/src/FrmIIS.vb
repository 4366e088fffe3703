Imports System.Threading

''' <summary>
''' Runs iisreset, streams its standard output and error into the textbox, then closes after a five
''' second countdown.
''' </summary>
Public Class FrmIIS

    Private m_Process As Process
    Private m_OutputThread As Thread
    Private m_ErrorThread As Thread

    Private Sub FrmIIS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CheckForIllegalCrossThreadCalls = False

        'Creates the iisreset process and redirects the input, output, and error
        m_Process = New Process
        With m_Process.StartInfo
            .FileName = "iisreset.exe"
            ' Must be False for the standard streams to be redirected.
            .UseShellExecute = False
            .CreateNoWindow = True
            .RedirectStandardOutput = True
            .RedirectStandardError = True
            .RedirectStandardInput = True

            .WorkingDirectory = Vars.CurrentDir

        End With
        ' Starts the process
        m_Process.Start()


        'Creates a thread that receives output from the process
        m_OutputThread = New Thread(AddressOf Me.StreamOutput)
        ' Background threads do not keep the application alive if the form goes away while they
        ' are blocked in ReadLine.
        m_OutputThread.IsBackground = True
        m_OutputThread.Start()


        'Creates a thread that receives the error output
        m_ErrorThread = New Thread(AddressOf Me.StreamError)
        m_ErrorThread.IsBackground = True
        m_ErrorThread.Start()
    End Sub


#Region "OUTPUT FROM A PROCESS"


    Private Sub StreamOutput()
        Dim ReadChunk As String

        'Since this is a blocking call, this will keep reading until the process is closed
        ReadChunk = m_Process.StandardOutput.ReadLine()
        Try
            ' Length >= 0 is always true. The loop ends only when ReadLine returns Nothing at end
            ' of stream and .Length throws into the Catch.
            Do While ReadChunk.Length >= 0
                If ReadChunk.Length > 0 Then
                    'Adds the text to the textbox
                    AddText(ConvertFromOem(ReadChunk))
                End If
                'Reads the next line
                ReadChunk = m_Process.StandardOutput.ReadLine()
            Loop
        Catch ex As Exception
            ' If the process exits prematurly then take no action (let the thread exit)
        End Try
        ' Runs only after standard output has closed. Five one-second sleeps then close the form,
        ' about 5 seconds in total.
        Try
            AddText(ConvertFromOem("Waiting 5 secs"))
            AddTextNoEnter(ConvertFromOem(".....5"))
            Thread.Sleep(1000)
            AddTextNoEnter(ConvertFromOem("....4"))
            Thread.Sleep(1000)
            AddTextNoEnter(ConvertFromOem("...3"))
            Thread.Sleep(1000)
            AddTextNoEnter(ConvertFromOem("..2"))
            Thread.Sleep(1000)
            AddTextNoEnter(ConvertFromOem(".1"))
            Thread.Sleep(1000)
            AddTextNoEnter(ConvertFromOem("0"))
            Me.Close()
        Catch ex As Exception
            ' If the user closed the form meanwhile then take no action (let the thread exit)
        End Try
    End Sub

    Private Sub StreamError()
        Dim ReadChunk As String

        'Since this is a blocking call, this will keep reading until the process is closed
        ReadChunk = m_Process.StandardError.ReadLine()
        Try
            ' Like the output loop, this exits only through the exception raised at end of stream.
            Do While ReadChunk.Length >= 0
                If ReadChunk.Length > 0 Then
                    'Adds the text to the textbox
                    AddText("Error: " & ReadChunk)
                End If
                'Reads the error output
                ReadChunk = m_Process.StandardError.ReadLine()
            Loop
        Catch ex As Exception
            ' If the process exits prematurly then take no action (let the thread exit)
        End Try
    End Sub

    Private Function ConvertFromOem(Text As String) As String
        ' Takes the bytes of the text in the system default code page and decodes them again with
        ' the OEM code page of the installed UI culture.
        Return System.Text.Encoding.GetEncoding(Globalization.CultureInfo.InstalledUICulture.TextInfo.OEMCodePage).GetString(System.Text.Encoding.Default.GetBytes(Text))
    End Function


#End Region

#Region "MULTI-THREAD TO THE TEXTBOX"

    Private Sub AddText(Text As String)
        ' The text goes with the call, so the output and error threads never overwrite each
        ' other's line.
        Invoke(New Action(Of String)(AddressOf AddTextToTextBox), Text)
    End Sub

    Private Sub AddTextToTextBox(Text As String)
        txtConsole.AppendText(Text & vbCrLf)
        ' Moving the caret to the end keeps the newest line in view.
        txtConsole.SelectionStart = txtConsole.Text.Length
    End Sub

    Private Sub AddTextNoEnter(Text As String)
        Invoke(New Action(Of String)(AddressOf AddTextToTextBoxNoEnter), Text)
    End Sub

    Private Sub AddTextToTextBoxNoEnter(Text As String)
        txtConsole.AppendText(Text)
        txtConsole.SelectionStart = txtConsole.Text.Length
    End Sub
#End Region

    Private Sub FrmIIS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'When the form is closing a check is made to see if the process is still running.  If so it is closed.
        If Not m_Process.HasExited Then m_Process.Kill()
        m_Process.Close()
    End Sub



End Class
