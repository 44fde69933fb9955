Imports office = Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Imports System.Windows.Forms.Application
Public Class clsReceiveIPC
    Inherits NativeWindow
    Implements IDisposable
    ''' <summary>
    ''' Mirrors the native COPYDATASTRUCT. VB structures lay out their fields sequentially, so the
    ''' field order must stay dwData, cbData, lpData for GetLParam to read them correctly.
    ''' </summary>
    Private Structure CopyData
#Region " VARIABLES "
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
#End Region
    End Structure
    Private extenTion As String = "tmp"
    Dim sendPath As String = ""

    Private idpath As String

    ''' <summary>
    ''' Holds the "|"-separated fields of the last handled message. Index 0 is always the prefix
    ''' tested below, such as "DVSV". A reply with too few fields throws IndexOutOfRangeException,
    ''' which the Catch at the end absorbs.
    ''' </summary>
    Private arrMessage() As String
    ''' <summary>
    ''' These are the standard Windows message numbers. WndProc acts on WM_DESTROY and WM_COPYDATA,
    ''' and passes every message, handled or not, to the base class.
    ''' </summary>
    Private Const WM_COPYDATA As Integer = &H4A
    Private Const WM_CLOSE As Int32 = &H10
    Private Const WM_DESTROY As Integer = &H2
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                Case WM_DESTROY
                    System.Diagnostics.Debug.WriteLine(CInt(m.LParam))
                    Exit Select
                Case WM_COPYDATA
                    '//reading message
                    Dim tempCode As String
                    tempCode = ""
                    Dim cds As CopyData
                    ' GetLParam copies the structure that LParam points to into a managed CopyData
                    ' value.
                    cds = CType(m.GetLParam(GetType(CopyData)), CopyData)
                    ' The text is rebuilt from the byte length. With 2-byte system characters, a
                    ' cbData of 20 gives 10 characters. The integer division drops a stray odd
                    ' byte.
                    tempCode = Marshal.PtrToStringAuto(cds.lpData, cds.cbData \ Marshal.SystemDefaultCharSize)

                    '//start interecepting
                    If tempCode.StartsWith("DVSV|") Then

                        ' DVSV fields are: 1, the path Word has open now; 2, the path to save to;
                        ' 3, the value recorded for check-in; 4, "1" on success; 5, "SN" for
                        ' save-as-new.
                        arrMessage = tempCode.Split("|")
                        '//system called saveas by callbacking
                        If (arrMessage(4)) = "1" Then


                            ' Word's Documents collection is 1-based, so the loop runs from 1 to
                            ' Count.
                            For i As Integer = 1 To Globals.ThisAddIn.Application.Documents.Count

                                '//check the path of current document open on Ms Word
                                '//=======================================================
                                If (arrMessage(1) = Globals.ThisAddIn.Application.Documents.Item(i).FullName) Then
                                    ' SaveAs fails when the target folder does not exist.
                                    ' CreateDirectory does nothing when the folder is already
                                    ' there.
                                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(arrMessage(2)))
                                    Globals.ThisAddIn.Application.Documents.Item(i).SaveAs(arrMessage(2).ToString)
                                    Globals.ThisAddIn.Application.Documents.Item(i).Activate()
                                    ' After SaveAs, FullName is the new path, so the check-out
                                    ' record is keyed by field 2. That is the key later check-in
                                    ' and undo look up.
                                    ModMain.AddHashTableData(ModMain.ArrCheckOutDocument, arrMessage(2).ToString, arrMessage(3))
                                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True

                                    '//delete tempfile
                                    If arrMessage(1).Contains("Melranex\Addins\Src") Then
                                        System.IO.File.Delete(arrMessage(1))
                                    End If
                                    ' For save-as-new, a check-in request follows straight away.
                                    ' Its fields are the old path, the value recorded under that
                                    ' path, "SN", and this window's caption as the reply identity.
                                    If arrMessage(5) = "SN" Then
                                        Dim fileName As String = ModMain.ArrCheckOutDocument(arrMessage(1))
                                        Dim fileNames As String = arrMessage(1)
                                        Globals.ThisAddIn.clsSendDVIPC.setAndSendMessage(("ADCI?" + fileNames + "?" + fileName + "?SN?ZENVAVAN_TO_WORD"), "MELRANEX_IDENTITY_PROF")
                                    End If
                                    ' Only the first document whose FullName matches field 1 is
                                    ' handled.
                                    Exit For
                                    '//=======================================================
                                End If
                            Next

                        End If
                    ElseIf (tempCode.StartsWith("DVCI|")) Then
                        ' DVCI fields are: 1, "1" on success; 2, the path to drop from the
                        ' check-out table; 3, "SN" when the check-in came from save-as-new.
                        arrMessage = tempCode.Split("|")
                        '//checkin callback successfully
                        If (arrMessage(1)) = "1" Then
                            ' After a save-as-new check-in, the ribbon keeps check-in and undo
                            ' enabled. Otherwise every check-out action is turned off, and Save is
                            ' enabled only while a document is open.
                            If (arrMessage(3) = "SN") Then
                                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                            Else
                                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                                If Globals.ThisAddIn.Application.Documents.Count > 0 Then
                                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                                End If
                            End If
                            ' The check-out record is removed on success in both branches.
                            ModMain.RemoveHashTableData(ModMain.ArrCheckOutDocument, arrMessage(2).ToString)
                        Else
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                        End If

                    ElseIf (tempCode.StartsWith("DVUC|")) Then
                        ' DVUC fields are: 1, "1" on success; 2, the path whose check-out record
                        ' is removed.
                        arrMessage = tempCode.Split("|")
                        '//undocheckout callback successfully
                        If (arrMessage(1)) = "1" Then

                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                            If Globals.ThisAddIn.Application.Documents.Count <> 0 Then
                                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                            Else
                                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                            End If
                            ModMain.RemoveHashTableData(ModMain.ArrCheckOutDocument, arrMessage(2))
                        Else
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                        End If

                    ElseIf (tempCode.StartsWith(("DVCO|"))) Then
                        ' DVCO fields are: 1, success; 2, the checked-out local path; 3, the value
                        ' recorded for check-in; 4, anything but "0" means the document at field 5
                        ' is closed first; 6, "ALLREADYCHECKOUT" when the file is already out.
                        arrMessage = tempCode.Split("|")
                        '//checkout callback successfully
                        If (arrMessage(1)) = "1" Then
                            ModMain.AddHashTableData(ModMain.ArrCheckOutDocument, arrMessage(2).ToString, arrMessage(3))
                            If (arrMessage(4) <> "0") Then
                                For i As Integer = 1 To Globals.ThisAddIn.Application.Documents.Count
                                    If (Globals.ThisAddIn.Application.Documents.Item(i).FullName = arrMessage(5).ToString()) Then

                                        ' Closing the document also drops it from the
                                        ' open-document table, so it is no longer tracked as
                                        ' merely viewed.
                                        Globals.ThisAddIn.Application.Documents.Item(i).Close()
                                        ModMain.RemoveHashTableData(ModMain.ArrOpenDocument, arrMessage(5).ToString())
                                        Exit For
                                    End If
                                Next

                            End If
                            ' An already checked-out file is activated if Word has it open, and
                            ' opened only when no open document matches field 2.
                            If arrMessage(6) = "ALLREADYCHECKOUT" Then
                                ' Starts as False, so "not found" leads to the Open call below.
                                Dim flag As Boolean
                                For j As Integer = 1 To Globals.ThisAddIn.Application.Documents.Count
                                    If Globals.ThisAddIn.Application.Documents(j).FullName = arrMessage(2).ToString Then
                                        Globals.ThisAddIn.Application.Documents(j).Activate()
                                        flag = True
                                        Exit For
                                    End If
                                Next
                                If flag <> True Then
                                    Globals.ThisAddIn.Application.Documents.Open(arrMessage(2).ToString)
                                End If

                            Else
                                ' In every other case the file is opened without first checking
                                ' whether Word already has it open.
                                Globals.ThisAddIn.Application.Documents.Open(arrMessage(2).ToString)
                            End If

                            ' This second pass activates the document at field 2. DoEvents lets
                            ' Word finish switching windows before the ribbon is updated.
                            For i As Integer = 1 To Globals.ThisAddIn.Application.Documents.Count
                                If (Globals.ThisAddIn.Application.Documents.Item(i).FullName = arrMessage(2).ToString()) Then
                                    Globals.ThisAddIn.Application.Documents.Item(i).Activate()
                                    Application.DoEvents()
                                        Exit For
                                End If
                            Next
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True

                            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
                            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                        End If

                    ElseIf (tempCode.StartsWith("DVVF|")) Then
                        ' DVVF fields are: 1, success; 2, the path; 3, the value recorded in the
                        ' open-document table; 4, "INUSE" when Word already has the file open.
                        arrMessage = tempCode.Split("|")
                        If (arrMessage(1) = "1") Then
                            ModMain.AddHashTableData(ModMain.ArrOpenDocument, arrMessage(2).ToString(), arrMessage(3))
                            If (arrMessage(4) = "INUSE") Then
                                For j As Integer = 1 To Globals.ThisAddIn.Application.Documents.Count
                                    If (Globals.ThisAddIn.Application.Documents.Item(j).FullName = arrMessage(2).ToString()) Then
                                        Globals.ThisAddIn.Application.Documents.Item(j).Activate()
                                        Exit For
                                    End If
                                Next
                            Else
                                ' The third argument of Documents.Open is ReadOnly, so a viewed
                                ' file opens read-only.
                                Globals.ThisAddIn.Application.Documents.Open(arrMessage(2).ToString(), , True)
                            End If

                            ' A viewed document is not checked out, so only plain Save stays
                            ' available.
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True

                        End If
                    End If

            End Select

        Catch exx As Exception
            ' Errors here are not logged. They are shown only when show_error is True and are
            ' otherwise lost.
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(exx.ToString)
            End If
        End Try
        ' This runs after the Try block for every message, so default handling, including
        ' WM_DESTROY, still takes place.
        MyBase.WndProc(m)
    End Sub


    ''' <summary>
    ''' CreateParams sets only a caption, with no parent and no visible style, so the window exists
    ''' only to receive messages and is never shown.
    ''' </summary>
    Sub New()
        ReleaseHandle()
        Dim cp As New CreateParams
        cp.Caption = "ZENVAVAN_TO_WORD"
        Me.CreateHandle(cp)
    End Sub

    ''' <summary>
    ''' DestroyHandle runs only while a handle exists, so a Dispose after the handle is gone does
    ''' nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Me.Handle.Equals(IntPtr.Zero) Then
            Call Me.DestroyHandle()
        End If
    End Sub

End Class
