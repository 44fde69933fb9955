Imports GalbeRio.ModMain
Imports System.IO.Path


Namespace ZenvaVan
Public Class frmOWMessage
    Inherits DevExpress.XtraEditors.XtraForm
    Dim strRetMsg As String
    Dim strObj As String
    Dim intFolderFile As Integer
  ' called when there is attempt to move/copy file which has restricted profile against a folder which doesnt have restricted profile in allowed profiles list
    Dim blnCreProfRight As Boolean
    Dim strUPDesc As Char

    Public Sub New(ByVal strobjName As String, ByVal intFileorFolder As Integer)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        strObj = strobjName
        intFolderFile = intFileorFolder
    End Sub

    ''' <summary>
    ''' Must be set before the form is shown, because Load picks the panel from it and OK reads the
    ''' matching radio group.
    ''' </summary>
    Public Property CreateProfile() As Boolean
        Get
            Return blnCreProfRight
        End Get
        Set(ByVal Value As Boolean)
            blnCreProfRight = Value
        End Set
    End Property
    Public Property UserProfileDecision() As Char
        Get
            Return strUPDesc
        End Get
        Set(ByVal Value As Char)
            strUPDesc = Value
        End Set
    End Property


    'This function is executed while the form is getting loaded.
    Private Sub frmOWMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            LoadApplicationIcon(Me)

            Me.lblObjName.Text = strObj
            Me.Text = GalbeRio.ModMain.strDVTitleLongClient
            ' call the function that gets the icon of the item
            Dim clsIcon As New clsGetIcon
            If intFolderFile = 2 Then


                If InStr(strObj, ".") <> 0 Then
                    ' get the icon of the item
                    imlImage.Images.Add(clsIcon.GetDefaultIcon(Me.strObj.Substring(strObj.LastIndexOf(".")), 0, False))
                Else
                    imlImage.Images.Add(clsIcon.GetDefaultIcon("Dirgh", 0, False))
                End If
                ' The new icon follows the designer image at index 0, so index 1 holds it only
                ' while the list starts with exactly one image.
                Me.pbxImageDest.Image = imlImage.Images.Item(1)
                ' enable/disable the rights depends upon whether create profile right is present or not
                If CreateProfile = True Then
                    Me.pnlrights.Visible = True
                    Me.pnldonotrights.Visible = False
                    Me.rgprofilerights.SelectedIndex = 0


                Else
                    ' The no-rights panel is shorter, so the form and both buttons move up by the
                    ' same 60 pixels.
                    Me.Height = Me.Height - 60
                    Dim ptLocation As Point = Me.cmdOk.Location
                    Me.cmdOk.Location = New Point(ptLocation.X, ptLocation.Y - 60)
                    ptLocation = Me.cmdCancel.Location
                    Me.cmdCancel.Location = New Point(ptLocation.X, ptLocation.Y - 60)
                    Me.pnlrights.Visible = False
                    Me.pnldonotrights.Visible = True
                    Me.rgdonotprofilerights.SelectedIndex = 0


                End If
            Else
                Me.pbxImageDest.Image = imlImage.Images.Item(0)
            End If
        Catch objExp As Exception
            WriteLog(objExp.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(objExp.ToString)
            End If
        End Try
    End Sub
    Public Function GetRetValue() As String
        Try
            Return strRetMsg
        Catch objExp As Exception
            WriteLog(objExp.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(objExp.ToString)
            End If
        End Try
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            strRetMsg = "Cancel"
            Me.Close() ' close the form
        Catch objExp As Exception
            WriteLog(objExp.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(objExp.ToString)
            End If
        End Try
    End Sub

    Private Sub frmOWMessage_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' if nothing is selected in radiomessage and x is clicked then set the return message with cancel
            If strRetMsg Is Nothing Then
                strRetMsg = "Cancel"
            End If
        Catch objExp As Exception

        End Try
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            '  if create profile right is present
            If CreateProfile = True Then
                ' "No." and "No to All." copy the file as "Yes" and "Yes All" do, so they return
                ' those; only UserProfileDecision tells them apart ("2" adds the profile, "3" drops
                ' the profile values). Skip items leave UserProfileDecision unchanged.
                strRetMsg = rgprofilerights.EditValue.ToString
                If rgprofilerights.SelectedIndex = 0 Or rgprofilerights.SelectedIndex = 1 Then
                    UserProfileDecision = "2"c
                ElseIf rgprofilerights.SelectedIndex = 2 Or rgprofilerights.SelectedIndex = 3 Then
                    UserProfileDecision = "3"c
                    strRetMsg = IIf(rgprofilerights.SelectedIndex = 2, "Yes", "Yes All")
                End If
            Else ' if create profile right is not present
                ' Skip items here also leave UserProfileDecision unchanged.
                strRetMsg = rgdonotprofilerights.EditValue.ToString
                ' setting the user decision values depending on the choice made
                If rgdonotprofilerights.SelectedIndex = 0 Or rgdonotprofilerights.SelectedIndex = 1 Then
                    UserProfileDecision = "3"c
                End If
            End If
            Me.Close()
        Catch objExp As Exception
            WriteLog(objExp.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(objExp.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
