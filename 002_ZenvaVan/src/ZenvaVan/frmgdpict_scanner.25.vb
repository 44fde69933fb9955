Imports GdPicture
Imports System.Data.SqlClient
Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each reader kind is a single distinct bit, so several kinds can be combined with Or and
    ''' tested with And.
    ''' </summary>
    Public Enum Barcode
        ''' <summary>
        ''' Zero sets no bit, so no 1D reader kind is selected.
        ''' </summary>
        Barcode1DReaderNone = 0
        Barcode1DReaderIndustrial2of5 = &H1       ' Industrial 2 of 5 support.
        Barcode1DReaderInverted2of5 = &H2         ' Inverted 2 of 5 support.
        Barcode1DReaderInterleaved2of5 = &H4      ' Interleaved 2 of 5 support.
        Barcode1DReaderIata2of5 = &H8             ' Iata 2 of 5 support.
        Barcode1DReaderMatrix2of5 = &H10          ' Matrix 2 of 5 support.
        Barcode1DReaderCode39 = &H20              ' Code39 support.
        Barcode1DReaderCodeabar = &H40            ' Codeabar support.
        Barcode1DReaderBcdMatrix = &H80           ' BCD Matrix support.
        Barcode1DReaderDataLogic2of5 = &H100      ' DataLogic 2 of 5 support.
        Barcode1DReaderCode128 = &H1000           ' Code128 support.
        Barcode1DReaderEAN128 = &H2000            ' EAN128 support.
        Barcode1DReaderCODE93 = &H4000            ' CODE93 support.
        Barcode1DReaderEAN13 = &H8000             ' EAN13 support.
        Barcode1DReaderUPCA = &H10000             ' UPCA support.
        Barcode1DReaderEAN8 = &H20000             ' EAN8 support.
        Barcode1DReaderUPCE = &H40000             ' UPCE support.
        Barcode1DReaderADD5 = &H80000             ' ADD5 support.
        Barcode1DReaderADD2 = &H100000            ' ADD2 support.
    End Enum

    '' Enumeration of available actions id.
    Private Enum ActionId
        ''' <summary>
        ''' Image edits use 1 to 22, and page and document actions start at 31.
        ''' </summary>
        RotateLeft = 1
        RotateRight = 2
        RotateAngle = 3
        Despeckle = 4
        Deskew = 5
        Crop = 6
        RemoveBorder = 7
        Dilate = 8
        Erode = 9
        Contrast = 10
        Brightness = 11
        Gamma = 12
        Blacknwhite = 13
        GrayScale = 14
        Color = 15
        Highlight = 16
        Stamp = 17
        Red = 18
        Green = 19
        Blue = 20
        Negate = 21
        Eraser = 22
        DeleteTillEnd = 31
        DeleteDoc = 32
        DeletePage = 33
        MergeDocPrev = 34
        MergeDocNext = 35
        Split = 36
        DeleteBlankPage = 37
        BatesNumber = 38
        RescanReplaceSelectedPages = 39
        RescanInsertPages = 40
        RescanReplaceFirstPage = 41
        Cut = 42
        Copy = 43
        Paste = 44
        ScanMore = 45
    End Enum

    ''' <summary>
    ''' Field order and types follow the Win32 ICONINFO layout, so reordering or retyping them
    ''' breaks marshalling to native icon calls.
    ''' </summary>
    Private Structure IconInfo
        ''' <summary>
        ''' False marks a cursor, whose hotspot comes from xHotspot and yHotspot.
        ''' </summary>
        Public fIcon As Boolean
        Public xHotspot As Integer
        Public yHotspot As Integer
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure

End Class
End Namespace
