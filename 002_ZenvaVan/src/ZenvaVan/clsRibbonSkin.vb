' Gives XtraTab controls a skin view named "MySkin" whose tabs are drawn with black text and a
' rounded outline. The registrator creates MySkinTabControlViewInfo, which swaps the skin's page
' painter for MySkinTabPagePainter and loads brcolorSECTION from the control's look and feel
' before any tab is painted.
Imports DevExpress.Skins
Imports DevExpress.XtraBars
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraTab.Registrator
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraTab.Drawing
Imports DevExpress.Utils.Drawing
Imports System.Drawing.Drawing2D
Namespace ZenvaVan
Public Class MySkinViewInfoRegistrator
    Inherits SkinViewInfoRegistrator

    Public Overrides ReadOnly Property ViewName() As String
        Get
            Return "MySkin"
        End Get
    End Property

    Public Overrides Function CreateViewInfo(ByVal tabControl As DevExpress.XtraTab.IXtraTab) As DevExpress.XtraTab.ViewInfo.BaseTabControlViewInfo
        Return New MySkinTabControlViewInfo(tabControl)
    End Function
End Class

Public Class MySkinTabControlViewInfo
    Inherits SkinTabControlViewInfo

    Public Sub New(ByVal tabControl As DevExpress.XtraTab.IXtraTab)
        MyBase.New(tabControl)
        ' The private pagePainter field of SkinTabControlViewInfo is replaced through reflection;
        ' if no such field is found, f is Nothing and SetValue throws, so the constructor fails.
        Dim f As System.Reflection.FieldInfo = GetType(SkinTabControlViewInfo).GetField("pagePainter", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        f.SetValue(Me, New MySkinTabPagePainter)
        ' brcolorSECTION is set here and then used by the painter as its outline colour.
        brcolorSECTION = GetSkinBorderColor(tabControl.LookAndFeel)
    End Sub

End Class

Public Class MySkinTabPagePainter
    Inherits SkinTabPagePainter

    Public Event ChangeTabPage()
    Public m_diameter As Integer = 9
    Protected Overrides Sub DrawTab(ByVal e As DevExpress.Utils.Drawing.ObjectInfoArgs)
        Dim e1 As New DevExpress.Utils.Drawing.ObjectInfoArgs()
        ' e1 refers to the same object as e, so the black text colour stays on the tab's own
        ' appearance.
        e1 = e
        CType(e1, DevExpress.XtraTab.Drawing.SkinTabPageObjectInfo).Appearance.ForeColor = System.Drawing.Color.Black
        MyBase.DrawTab(e1)
        Dim colors As Color = CType(e, SkinTabPageObjectInfo).Appearance.BorderColor
        Dim bg As New SolidBrush(colors)
        Dim p As New Pen(brcolorSECTION)

        ' The path traces a rounded rectangle 2 pixels narrower than the tab, with corner arcs of
        ' m_diameter; for a 100 by 24 tab at 0,0 the arcs sit at x 0 and 89 and y 0 and 15.
        Dim rc As RectangleF = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 2, e.Bounds.Height)
        Dim di As New SizeF(m_diameter, m_diameter)
        Dim arc As New RectangleF(rc.Location, di)

        Dim path As New GraphicsPath

        path.AddArc(arc, 180, 90)
        arc.X = rc.Right - m_diameter
        path.AddArc(arc, 270, 90)
        arc.Y = rc.Bottom - m_diameter
        path.AddArc(arc, 0, 90)
        arc.X = rc.Left
        path.AddArc(arc, 90, 90)
        arc.Y = rc.Top
        path.AddArc(arc, 180, 90)
        Dim linearBrush As Drawing2D.LinearGradientBrush
        ' Tabs that are neither hot nor selected are filled with their border colour over the base
        ' drawing; every tab then gets the outline.
        If e.State <> ObjectState.Hot AndAlso e.State <> ObjectState.Selected Then
            linearBrush = New Drawing2D.LinearGradientBrush(e.Bounds, Color.White, colors, 90, True)
            e.Graphics.FillPath(bg, path)
            linearBrush.Dispose()
        End If
        e.Graphics.DrawPath(p, path)
        bg.Dispose()
        p.Dispose()
        path.Dispose()

    End Sub


End Class
End Namespace
