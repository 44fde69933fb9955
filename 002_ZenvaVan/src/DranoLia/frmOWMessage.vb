' Shows a prompt naming one object and lets the user answer Yes, Yes All, No, No All or Cancel.
' The constructor stores the name and a numeric kind, and Load uses them to fill the label and
' pick the picture. Each button stores its reply string and closes the form. Closing fills in
' "Cancel" if no reply was set, so the caller reads a reply through GetRetValue after the form has
' closed.
Option Strict Off
Option Explicit On

Namespace DranoLia
    Public Class frmOWMessage
        Public Sub New(ByVal strobjName As String, ByVal intFileorFolder As Integer)
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()
            ' Kept in fields because the label and picture are only filled in during Load.
            strObj = strobjName
            intFolderFile = intFileorFolder
        End Sub

        ''' <summary>
        ''' Stays Nothing until a button or the Closing handler sets it.
        ''' </summary>
        Private strRetMsg As String
        Private strObj As String
        Dim intFolderFile As Integer
        Private Sub frmOWMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Try
                LoadApplicationIcon(Me)

                lblObjName.Text = strObj
                Me.Text = strDVTitleLong
                Dim clsGetDefIcon As New clsGetIcon
                ' Only kind 2 gets an icon looked up from the name; any other value shows the
                ' image already at index 0.
                If intFolderFile = 2 Then
                    ' A name without a dot has no extension, so the fixed key "Norvatro" is passed
                    ' instead.
                    If InStr(strObj, ".") = 0 Then
                        imlImage.Images.Add(clsGetDefIcon.GetDefaultIcon("Norvatro", 0, False))
                    Else
                        ' The key keeps the dot and uses the last one, so "a.b.txt" gives ".txt".
                        imlImage.Images.Add(clsGetDefIcon.GetDefaultIcon(strObj.Substring(strObj.LastIndexOf(".")), 0, False))
                    End If
                    ' The added icon is expected at index 1, after the image at index 0.
                    pbxImageDest.Image = imlImage.Images(1)
                Else
                    pbxImageDest.Image = imlImage.Images(0)
                End If
            Catch excep As Exception
                WriteLog(excep.ToString)
                If Show_Error Then
                    MsgBox(excep.ToString)
                End If
            End Try
        End Sub
        ''' <summary>
        ''' Returns Nothing if read before any reply is set.
        ''' </summary>
        Public Function GetRetValue() As String
            Try
                GetRetValue = strRetMsg
            Catch excep As Exception
                WriteLog(excep.ToString)
                If Show_Error Then
                    MsgBox(excep.ToString)
                End If
            End Try
        End Function

        Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
            Try
                strRetMsg = "Yes"
                Me.Close()
            Catch excep As Exception
                WriteLog(excep.ToString)
                If Show_Error Then
                    MsgBox(excep.ToString)
                End If
            End Try
        End Sub

        Private Sub cmdYesAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYesAll.Click
            Try
                strRetMsg = "Yes All"
                Me.Close()
            Catch excep As Exception
                WriteLog(excep.ToString)
                If Show_Error Then
                    MsgBox(excep.ToString)
                End If
            End Try
        End Sub

        Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
            Try
                strRetMsg = "No"
                Me.Close()
            Catch excep As Exception
                WriteLog(excep.ToString)
                If Show_Error Then
                    MsgBox(excep.ToString)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' This button gives the "No All" reply.
        ''' </summary>
        Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
            Try
                strRetMsg = "No All"
                Me.Close()
            Catch excep As Exception
                WriteLog(excep.ToString)
                If Show_Error Then
                    MsgBox(excep.ToString)
                End If
            End Try
        End Sub

        Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
            Try
                strRetMsg = "Cancel"
                Me.Close()
            Catch excep As Exception
                WriteLog(excep.ToString)
                If Show_Error Then
                    MsgBox(excep.ToString)
                End If
            End Try
        End Sub

        Private Sub frmOWMessage_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
            Try
                ' A close without a button click, such as from the title bar, leaves the reply
                ' unset. The buttons set their reply before calling Close, so their value is kept
                ' here.
                If strRetMsg Is Nothing Then
                    strRetMsg = "Cancel"
                End If
            Catch excep As Exception
            End Try
        End Sub
    End Class
End Namespace
