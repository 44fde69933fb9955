Imports Microsoft.Win32
Imports System.Windows.Forms.Application

Namespace DranoLia
Public Class frmWinSearchInstall

    Dim whereToSave As String ' place to save download
    Dim fleName As String

    'call change progress bar safely to update progress bar to cross threads
    Public Delegate Sub ChangeProBarSafe(ByVal percent As Integer)
    Public Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)
    Public Delegate Sub CloseFormSafe()
 
    'instantiates the class for use.  Uses overloading to allow for 0 or 2
    'arguments
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal tmfleName As String, ByVal tmwhereToSave As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        fleName = tmfleName
        whereToSave = tmwhereToSave

    End Sub

    'changes the progress bar (data passed to change progress bar is in
    'percentage)
    Public Sub ChangePrograssbar(ByVal percent As Integer)

        prgStatus.Text = CStr(percent)

    End Sub

    Public Sub DownloadComplete(ByVal cancelled As Boolean)

        If cancelled Then
            'do nothing

        Else
            ' Dont need to close here; already closing in background thread

            Me.lblText.Text = "Installing search component…"
            Me.prgStatus.Visible = False
            Me.PictureBox1.Visible = True


        End If

    End Sub

     
    Public Sub CloseForm()
        ' Close This form
        Dispose()
    End Sub

    Private Sub frmWinSearchInstall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackgroundWorker1.RunWorkerAsync()

    End Sub
     
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim fileSize As Long 'size of file, based on response stream
        Dim downloaded As Long 'total amount downloaded
        Dim bytesRead As Integer ' amount downloaded in one loop
        Dim percentDone As Short
        Dim request As Net.HttpWebRequest 'web request
        Dim response As Net.HttpWebResponse 'web response
        Dim saving As IO.FileStream ' file stream for saving
        Dim bytes() As Byte ' buffer for the bytes read at a time
        Dim progress As ChangeProBarSafe 'instance of delage for passing
        Dim complete As DownloadCompleteSafe 'instance of delage for passing
        Dim closing As CloseFormSafe 'instance of delage for passing


        Try
            'finds size of file
            request = CType(Net.WebRequest.Create(fleName), System.Net.HttpWebRequest)
            response = CType(request.GetResponse, Net.HttpWebResponse)

        Catch ex As Exception

            MessageBox.Show("An error occurred while downloading file. Possibe causes:" & vbNewLine & "1) File doesn't exist" & vbNewLine & "2) Could not connect to the Internet", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            complete = AddressOf Me.DownloadComplete
            objfrmPrompt.Invoke(complete, True)
            closing = AddressOf Me.CloseForm
            objfrmPrompt.Invoke(closing)
            Return


        End Try

        'size of the file (in bytes)
        fileSize = response.ContentLength

        'set up progress bar
        progress = AddressOf Me.ChangePrograssbar

        objfrmPrompt.Invoke(progress, 0)

        'open file to write
        saving = New IO.FileStream(whereToSave, System.IO.FileMode.Create)
        Try

        'loops so long as file isn't fully downloaded and download isn't cancelled
        Do While Not BackgroundWorker1.CancellationPending

            'try to read file
            bytes = New Byte(4095) {}

            'read bytes
            bytesRead = response.GetResponseStream.Read(bytes, 0, 4096)

            'total amount downloaded so far
            downloaded += bytesRead

            'find percentage
            If fileSize > 0 Then percentDone = CType((downloaded * 100) / fileSize, Short)
            objfrmPrompt.Invoke(progress, percentDone)

            If bytesRead = 0 Then 'file fully downloaded

                objfrmPrompt.Invoke(progress, percentDone)
                Exit Do

            Else 'still being read

                saving.Write(bytes, 0, bytesRead)

            End If

        Loop

        Finally
            'close read streams
            response.GetResponseStream.Close()
            saving.Close()
        End Try

        If BackgroundWorker1.CancellationPending Then 'download cancelled

            'delete 
            System.IO.File.Delete(whereToSave)

            complete = AddressOf Me.DownloadComplete
            objfrmPrompt.Invoke(complete, True)
            Return

        Else
            'change progress bar closer
            complete = AddressOf Me.DownloadComplete
            objfrmPrompt.Invoke(complete, False)
        End If

        'run installer
        Dim proc As Process 'process for updating files
        Try
            proc = System.Diagnostics.Process.Start(whereToSave, "/Quiet")
            proc.WaitForExit()
        Catch ex As Exception

            MessageBox.Show("An error occurred while running the installer.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            closing = AddressOf Me.CloseForm
            objfrmPrompt.Invoke(closing)
            Return

        End Try

        closing = AddressOf Me.CloseForm
        objfrmPrompt.Invoke(closing)

    End Sub

End Class
End Namespace
