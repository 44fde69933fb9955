' Lets the user save the current search under a name of their choosing, or, in mode 1, simply
' confirm and close. On OK, the name is checked for blanks and then for duplicates against the
' search tree and the SAVESEARCH table. SaveSearch then copies the active tab's row from
' dsSaveSearch and its matching SSPROFILE rows to the database through stored procedures.
' SaveSearch must run before the tree node is appended, because it sets intMaxNo, which becomes
' the new node's Tag.
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes

Namespace DranoLia
Public Class frmSaveSearch
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Set to 0 by the parameterless constructor. When it is 1, OK only returns DialogResult.OK and
    ''' nothing is saved.
    ''' </summary>
    Dim mode As Short = 0
    ''' <summary>
    ''' Holds a value only after SaveSearch has run. It is the SSNO shared by the header row and the
    ''' profile rows, and btnOK_Click reads it for the node Tag.
    ''' </summary>
    Dim intMaxNo As Short

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.Text = strDVTitle & " - Save Search"
    End Sub

    ''' <summary>
    ''' Unlike the parameterless constructor, this one leaves the caption as InitializeComponent
    ''' sets it.
    ''' </summary>
    Public Sub New(ByVal mode As Short)
        Me.mode = mode
        Me.InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If mode = 1 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' A blank or whitespace-only name shows message A109 and leaves the dialog open
                ' with the text box focused.
                If tbxSavesearch.Text.Trim = "" Or tbxSavesearch.Text Is Nothing Then
                    XtraMessageBox.Show(Message("A109"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbxSavesearch.Focus()
                    Exit Sub
                ElseIf DuplicateSaveSearch(tbxSavesearch.Text) = False Then
                    ' SaveSearch rethrows its exceptions, so a failed save is logged by this
                    ' handler, no node is appended and the form stays open.
                    SaveSearch(tbxSavesearch.Text)
                    ' The new node goes under the root of the currently focused node, so trvSearch
                    ' must have a focused node here.
                    Dim tn As TreeListNode = objMain.trvSearch.AppendNode(New Object() {tbxSavesearch.Text}, objMain.trvSearch.FocusedNode.RootNode)
                    tn.Tag = intMaxNo
                    tn.ImageIndex = 13
                    tn.SelectImageIndex = 13
                    blnEnterPress = True
                    Me.Close()
                Else
                    tbxSavesearch.Focus()
                    XtraMessageBox.Show(Message("A113") & " " & tbxSavesearch.Text, strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Runs after every path except the blank-name early exit, including after the
            ' duplicate-name message.
            objMain.gvActiveView.SelectRow(-1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SaveSearch(ByVal strSSName As String)
        Try
            Dim dtrDT As DataRow
            ' Find searches the table's primary key for the active tab page's name. If no row is
            ' found, dtrDT is Nothing and the first Item read throws.
            dtrDT = dsSaveSearch.Tables("SAVESEARCH").Rows.Find(objMain.tcMain.SelectedTabPage.Name)

            ' The number is fetched before any insert, so the header and every profile row written
            ' below share the same SSNO.
            intMaxNo = Max_ID("SSNO", "SAVESEARCH")

            Dim al_cols As New ArrayList
            Dim al_vals As New ArrayList

            ' The two lists are parallel: the column at index i pairs with the value at index i
            ' when passed to the stored procedure.
            al_cols.Add("SSNO")
            al_vals.Add(intMaxNo)

            al_cols.Add("SSNAME")
            al_vals.Add(strSSName)

            al_cols.Add("CONDFLG")
            al_vals.Add(dtrDT.Item("CONDFLG"))

            al_cols.Add("SFNAME")
            al_vals.Add(dtrDT.Item("SFNAME"))


            al_cols.Add("SDESC")
            al_vals.Add(dtrDT.Item("SDESC"))

            al_cols.Add("SCONT")
            al_vals.Add(dtrDT.Item("SCONT"))

            al_cols.Add("SVERSION")
            al_vals.Add(dtrDT.Item("SVERSION"))

            al_cols.Add("SNOTE")
            al_vals.Add(dtrDT.Item("SNOTE"))

            al_cols.Add("SPATH")
            al_vals.Add(dtrDT.Item("SPATH"))

            al_cols.Add("FILECREATED")
            al_vals.Add(dtrDT.Item("FILECREATED"))

            al_cols.Add("CHECKEDBY")
            al_vals.Add(dtrDT.Item("CHECKEDBY"))

            al_cols.Add("FROM_DT")
            al_vals.Add(dtrDT.Item("FROM_DT"))

            al_cols.Add("THROUGH_DT")
            al_vals.Add(dtrDT.Item("THROUGH_DT"))

            al_cols.Add("FILEMODE")
            al_vals.Add(dtrDT.Item("FILEMODE"))

            al_cols.Add("DAYS")
            al_vals.Add(dtrDT.Item("DAYS"))

            al_cols.Add("SIZEMODE")
            al_vals.Add(dtrDT.Item("SIZEMODE"))

            al_cols.Add("FSIZE")
            al_vals.Add(dtrDT.Item("FSIZE"))

            al_cols.Add("OWNERID")
            al_vals.Add(dtrDT.Item("OWNERID"))

            al_cols.Add("ADVSEARCH")
            al_vals.Add(dtrDT.Item("ADVSEARCH"))

            al_cols.Add("STEXT")
            al_vals.Add(dtrDT.Item("STEXT"))

            al_cols.Add("Version")
            al_vals.Add(dtrDT.Item("Version"))

            al_cols.Add("SEARCHTEXT")
            al_vals.Add(dtrDT.Item("SEARCHTEXT"))

            al_cols.Add("FLAGNAME")
            al_vals.Add(dtrDT.Item("FLAGNAME"))

            ' The header is inserted before the profile rows that carry its SSNO.
            objDB.storeProcedureNonQuery("ADDSAVESEARCH", al_cols, al_vals)

            al_cols.Clear()
            al_vals.Clear()

            ' Scans every SSPROFILE row but copies only those whose SearchTab matches the active
            ' tab. For example, five rows with two matches give two ADDSSPROFILE calls with the
            ' same SSNO.
            For intLcount As Short = 0 To dsSaveSearch.Tables("SSPROFILE").Rows.Count - 1
                If dsSaveSearch.Tables("SSPROFILE").Rows(intLcount).Item("SearchTab") = objMain.tcMain.SelectedTabPage.Name Then
                    al_cols = New ArrayList
                    al_vals = New ArrayList

                    al_cols.Add("SSNO")
                    al_vals.Add(intMaxNo)

                    al_cols.Add("PROFID")
                    al_vals.Add(dsSaveSearch.Tables("SSPROFILE").Rows(intLcount).Item("ProfileID"))

                    al_cols.Add("PROPID")
                    al_vals.Add(dsSaveSearch.Tables("SSPROFILE").Rows(intLcount).Item("PropertyID"))

                    al_cols.Add("COND")
                    al_vals.Add(dsSaveSearch.Tables("SSPROFILE").Rows(intLcount).Item("Condition"))

                    al_cols.Add("Val")
                    al_vals.Add(dsSaveSearch.Tables("SSPROFILE").Rows(intLcount).Item("PropertyValue"))

                    al_cols.Add("CRITERIA")
                    al_vals.Add(dsSaveSearch.Tables("SSPROFILE").Rows(intLcount).Item("Criteria"))

                    al_cols.Add("WithAbove")
                    al_vals.Add(dsSaveSearch.Tables("SSPROFILE").Rows(intLcount).Item("WithAbove"))

                    objDB.storeProcedureNonQuery("ADDSSPROFILE", al_cols, al_vals)
                    al_cols.Clear()
                    al_vals.Clear()
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            ' The rethrow lets btnOK_Click skip appending a tree node for a search that was not
            ' stored.
            Throw
        End Try
    End Sub

    Public Function DuplicateSaveSearch(ByVal strSSname As String) As Boolean
        Try
            ' Compares the name with the first six child nodes, ignoring case. With fewer than six
            ' children only those present are compared.
            For i As Short = 0 To Math.Min(5, objMain.trvSearch.Nodes(0).Nodes.Count - 1)
                If UCase(strSSname) = UCase(objMain.trvSearch.Nodes(0).Nodes(i).Item(0).ToString()) Then
                    Return True
                End If
            Next

            Dim objRS As String
            ' Quotes are doubled and both sides are upper-cased, so O'Neil is sent as 'O''NEIL'
            ' and matching ignores case.
            objRS = objDB.cmdExecuteScalar("select SSNAME FROM SAVESEARCH WHERE upper(SSNAME)='" & UCase(Replace(strSSname.ToString.Trim, "'", "''")) & "'", False)

            ' Any result other than "-1" settles the answer here, and a non-blank name means it is
            ' already stored. Only on "-1" does the code go on to scan all child nodes.
            If objRS <> "-1" Then
                If objRS.Trim <> "" Then
                    Return True
                Else
                    Return False
                End If
            End If
            ' Unlike the first loop, this compares the display text of every child node, not only
            ' the first six.
            For i As Short = 0 To objMain.trvSearch.Nodes(0).Nodes.Count - 1
                If UCase(objMain.trvSearch.Nodes(0).Nodes(i).GetDisplayText(0).ToString()) = UCase(strSSname.ToString()) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        Try
            ' Cancel closes without saving, and the grid selection is left untouched.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub frmSaveSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Icon loading failures are only logged, so the form still opens.
            LoadApplicationIcon(Me)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
