Imports System.Threading

Namespace DranoLia
' The designer declarations, fields and constructor the other pieces of frmBackupRestore use.
Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>blnBackupMode True opens the wizard on Backup, False on Restore.</summary>
    Public Sub New(ByVal blnBackupMode As Boolean)
        MyBase.New()
        InitializeComponent()
        blnBackup = blnBackupMode
        ' The worker threads update the form through these (Invoke), as frmBurnToCD does.
        wl = New dlg(AddressOf dlgWriteLabel)
        hp = New dlg(AddressOf dlgHidePicture)
        cbc = New dlg(AddressOf dlgChangeButtonCaption)
        ip = New dlg(AddressOf dlgInitializeProgressbar)
        up = New dlg(AddressOf dlgUpdateProgressbar)
        ' Created empty here so entries can be added without a Nothing check.
        rmDrives = New ArrayList
        ' The characters CheckData refuses in a backup name (its message lists them).
        restrictedChars = "\/:*?<>|""".ToCharArray
        ' ReDim without Preserve makes a fresh two-element array, indices 0 and 1, both Nothing
        ' until they are assigned.
        ReDim strPath(1)
    End Sub

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Five XtraTabPage pages make up the wizard: tpBackup, tpManualBackup, tpAutomaticBackup,
    ''' tpRestore and tpProcess. cmdBack and cmdNext are its navigation buttons.
    ''' </summary>
    Friend WithEvents tpBackup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblBackupDescription As System.Windows.Forms.Label
    Friend WithEvents picBackup As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents rbtnBackup As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents tpManualBackup As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' Manual backup has two alternative panels: pnlLocalBackup for a folder location, and
    ''' pnlMediaBackup for disc writing with its verify, write speed and media type controls.
    ''' </summary>
    Friend WithEvents pnlLocalBackup As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblManualBackupDescription As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents lblLocalBackupName As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblBackupLocation As System.Windows.Forms.Label
    Friend WithEvents pnlMediaBackup As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cbxVerifyDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblMediaBackupName As System.Windows.Forms.Label
    Friend WithEvents lblWriteSpeed As System.Windows.Forms.Label
    Friend WithEvents lblMediaType As System.Windows.Forms.Label
    Friend WithEvents lblDiskBackup As System.Windows.Forms.Label
    Friend WithEvents lblBackupDrive As System.Windows.Forms.Label
    Friend WithEvents tpAutomaticBackup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblBackupNameText As System.Windows.Forms.Label
    Friend WithEvents cmdBackupLocationSchFull As System.Windows.Forms.Button
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblBackupName As System.Windows.Forms.Label
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdDeleteIncrementalBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDeleteFullBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblIncrementalBackup As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tpRestore As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents rbtnRestoreType As DevExpress.XtraEditors.RadioGroup
    ''' <summary>
    ''' Restore repeats the same split: pnlLocalRestore takes a folder path, and pnlMediaRestore
    ''' shows the drive, file name, description and date of a disc backup.
    ''' </summary>
    Friend WithEvents pnlLocalRestore As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblRestoreDescription As System.Windows.Forms.Label
    Friend WithEvents cmdRestorePath As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdRestorePath1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblLocalBackupFolder As System.Windows.Forms.Label
    Friend WithEvents pnlMediaRestore As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblRestoreDrive As System.Windows.Forms.Label
    Friend WithEvents lblMediaFileDescription As System.Windows.Forms.Label
    Friend WithEvents lblMediaFileName As System.Windows.Forms.Label
    Friend WithEvents lblMediaDateTime As System.Windows.Forms.Label
    Friend WithEvents lblDiskBackupFolder As System.Windows.Forms.Label
    ''' <summary>
    ''' tpProcess holds the progress bar and the verify message label for the running operation.
    ''' </summary>
    Friend WithEvents tpProcess As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblVerifyMessage As System.Windows.Forms.Label
    Friend WithEvents pBarProgress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents cmdBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNext As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch the controls
    ''' without Invoke, unlike the worker threads.
    ''' </summary>
    Friend WithEvents tmrMediaCheck As System.Windows.Forms.Timer

    Private ak As Long
    Private editvalue As Long
    Private blnMediaChanged As Boolean
    Private blnTimerStop As Boolean
    Private thread As Thread

    ''' <summary>Index of rbtnBackupType: 0 local or network location, 1 CD/DVD media.</summary>
    Private Enum Backup_Type
        localbackup = 0
        mediabackup = 1
    End Enum

    ''' <summary>Index of rbtnFullIncremental: 0 full, 1 incremental.</summary>
    Private Enum IncrementalBackupType
        FullBackup = 0
        IncrementalBackup = 1
    End Enum

End Class
End Namespace
