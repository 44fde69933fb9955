Imports System.Data.OleDb
Imports System.IO
Imports System.Data
Imports Microsoft.VisualBasic
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System
Imports System.Management

Partial Public Class frmImport
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

    Private Node As TreeListNode
    Private Node1 As TreeListNode
    Private Node2 As TreeListNode
    Private TempNode1 As TreeListNode
    Private ndMyComp As TreeListNode
    Private ndMyDoc As TreeListNode
    Private ndMyNetwork As TreeListNode
    Private idx As Short = -1
    Private nidx As Integer = -1
    Private strnamepath As String
    Private strdfid As String
    Private strdfname As String
    Private strdrname As String
    Private strnew As String = ""
    Private blnfloppy As Boolean
    Private blnfocus As Boolean
    ''' <summary>
    ''' Unlike arrSelectedItems, no instance is created here, so this is Nothing until something
    ''' assigns it.
    ''' </summary>
    Private gridList As ArrayList
    ''' <summary>
    ''' A WinForms ColumnHeader, which matches lvdrfl's columns rather than the tree list's
    ''' TreeListColumn ones.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    Private prvnode As TreeListNode = Nothing
    ''' <summary>
    ''' Public so the caller can set or read it around showing the form.
    ''' </summary>
    Public DefaultLocation As String
    Dim StrFilterExt As String = "*.*" 'used to filter file extensions if given in FileDialog while opening File
    Dim dtTree As New DataTable ' Datatable to hold all records of lvdrfl 
    Dim dtRow As DataRow
    Dim blnDelPress As Boolean = False
    Dim drvCurr As String
    ''' <summary>
    ''' Public and False unless the caller changes it.
    ''' </summary>
    Public FolderSelect As Boolean = False
    Public strNewDefaultLoc As String
    Dim ItemNo As Short = 0
    Dim PrevItemNo As Short = 0
    Dim arrSelectedItems As New ArrayList
    Dim blnCtrlKeyPresed As Boolean = False
    Dim blnNewFolderCreated As Boolean = False
    Dim blnShiftKeyPressed As Boolean = False
    Dim blnEditLable As Boolean = False
    Dim strNewFolderPath As String = "" 'storing new folder full path
    Dim strNewFolderName As String = "" 'storing only new folder's  name

    ''' <summary>
    ''' InitializeComponent must run first, since the WithEvents controls declared here are Nothing
    ''' until it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Called with disposing True from Dispose and possibly with False from the finalizer; only the
    ''' True path may touch the managed components container.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no component that needs it, hence the
        ' check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base form's own cleanup always happens.
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
#End Region

End Class
