' Labels a string "Numeric", "Date" or "Text", testing for a numeric form before a month/day/year
' date.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits XtraForm

#Region "Functions/Subs"

    Private Function finddatatype(strval As String) As String
        Try
            If IsNumeric(strval) Then
                Return "Numeric"
            ElseIf strval.Contains("/") And strval.Split("/").Count = 3 Then
                Dim validateddate() As String = strval.Split("/")
                Try
                    ' The parts are read as month/day/year, so "12/31/2020" gives "Date", but
                    ' "31/12/2020" throws on month 31 and gives "Text".
                    Dim testdate As New Date(validateddate(2), validateddate(0), validateddate(1))
                    Return "Date"
                Catch ex As Exception
                    Return "Text"
                End Try
            Else
                Return "Text"
            End If
        Catch ex As Exception
            ' Unexpected errors are logged, and shown only when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

#End Region

End Class
End Namespace
