' Dialog for entering or editing a section's name, description and color. The constructor fills
' the color list, loads the given values and keeps the table of existing sections. The add button
' closes the dialog with OK only when the name is non-blank and no other section already uses it.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Public Class frmSection
    Inherits DevExpress.XtraEditors.XtraForm
    Private imgSectionColor As New ImageList
    Private dtSec As DataTable
    ''' <summary>
    ''' Original name, which lets the section keep its own name without being flagged as a
    ''' duplicate.
    ''' </summary>
    Private existSection As String
    Private existColor As Integer

    Private Sub frmSection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Public Sub New(ByVal secName As String, ByVal secDesc As String, ByVal secColor As Integer, ByVal secOrd As Short, ByVal dtSection As DataTable)
        MyBase.New()
        '    Set form controls and arrays.
        InitializeComponent()
        FillSectionColor(colorSection, imgSectionColor)
        txtSection.Text = secName
        existSection = secName
        txtSectionDesc.Text = secDesc
        existColor = secColor

        ' This selects by order first. The loop below replaces it with the first color item whose
        ' value equals secColor, so secOrd stays selected only when no color matches.
        colorSection.SelectedIndex = secOrd
        dtSec = dtSection
        Dim z As Short
        For z = 0 To colorSection.Properties.Items.Count - 1
            If secColor = colorSection.Properties.Items(z).Value Then
                colorSection.SelectedIndex = z
                Exit For
            End If
        Next
    End Sub

    Private Sub btnAddSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSection.Click
        Try

            If txtSection.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("A251"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtSection.Focus()
                Exit Sub
            End If

            Dim i As Short
            For i = 0 To dtSec.Rows.Count - 1
                ' The names are trimmed and compared in lowercase. For example, if the original
                ' name is "Bar", entering " bar " passes, while entering "Kitchen" is rejected
                ' when a row holds "kitchen".
                If LCase(existSection) <> txtSection.Text.Trim.ToLower AndAlso txtSection.Text.Trim.ToLower = dtSec.Rows(i)("SectionName").ToString.ToLower Then
                    XtraMessageBox.Show(Me, "Section " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtSection.Focus()
                    Exit Sub
                End If
            Next

            ' Setting DialogResult closes the modal dialog and returns OK to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ' On error the dialog stays open. The error is logged and shown only when show_error
            ' is set.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub cmdSecCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSecCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
End Namespace
