' Drives the property panel and toolbar actions of a PDF editor form built around the VSPDFEditorX
' viewer control. show_ellipseobj and show_annotaionObj copy the current object's size, position
' and style from form-level fields into the panel's editors, then call the *_visible helpers to
' show the matching group of controls. Those helpers share some pen controls, so whichever runs
' last decides their visibility. A double-click on the viewer clears the active tool and shows the
' panel. Stamp buttons set blnstamps before asking the control to design a stamp, and the search
' button reuses one find window across clicks.
Imports VSPDFEditorX
Imports VSPDFEditorX.TxVSViewerTool
Imports VSPDFEditorX.TxVSPDFLayerType

Imports VSPDFEditorX.TxVSPDFStamp
Imports VSPDFEditorX.TxVSPDFAnnotationType
Namespace DranoLia
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm


   
    ''' <summary>
    ''' Fills the panel for a shape with size, position, pen and fill. Each value is loaded in its
    ''' own Try, so a failed read or conversion disables only that one editor and the rest still
    ''' load.
    ''' </summary>
    Private Sub show_ellipseobj()
        Try
            ' Values are rounded to whole units before display, so 12.6 shows as 13 and 12.4 shows
            ' as 12.
            spnht.EditValue = Math.Round(hg, 0)
            spnht.Enabled = True
        Catch ex As Exception
            spnht.Enabled = False
        End Try
        Try
            spnwd.EditValue = Math.Round(wd, 0)
            spnwd.Enabled = True
        Catch ex As Exception
            spnwd.Enabled = False
        End Try
        Try
            spnx.EditValue = Math.Round(tx, 0)
            spnx.Enabled = True
        Catch ex As Exception
            spnx.Enabled = False
        End Try
        Try
            spnY.EditValue = Math.Round(ty, 0)
            spnY.Enabled = True
        Catch ex As Exception
            spnY.Enabled = False
        End Try
        Try

            spnPenWd.EditValue = Math.Round(objpen.Width, 0)
            spnPenWd.Enabled = True
        Catch ex As Exception
            spnPenWd.Enabled = False
        End Try
        Try

            ' The pen colour integer is turned into a hex string and passed through decrypt_color
            ' to get a value the colour editor accepts.
            clrpnclr.EditValue = decrypt_color(Hex(objpen.Color))
            clrpnclr.Enabled = True
        Catch ex As Exception
            clrpnclr.Enabled = False
        End Try
        Try
            ' A brush colour of 0 is shown as a transparent fill rather than converted.
            If objbrush.Color = 0 Then
                clrflclr.EditValue = Color.Transparent
            Else
                clrflclr.EditValue = decrypt_color(Hex(objbrush.Color))


            End If
            clrflclr.Enabled = True
        Catch ex As Exception
            clrflclr.Enabled = False
        End Try
        ' Shows the pen and fill controls only after all editors are filled, so they appear with
        ' current values.
        ellipseobj_visible(True)

    End Sub
    ''' <summary>
    ''' Fills the panel for an annotation with the same four geometry editors as the shape panel,
    ''' then the annotation's text fields. Each field has its own Try, so one unreadable property
    ''' disables only its own editor.
    ''' </summary>
    Private Sub show_annotaionObj()
        Try
            spnht.EditValue = Math.Round(hg, 0)
            spnht.Enabled = True
        Catch ex As Exception
            spnht.Enabled = False
        End Try
        Try
            spnwd.EditValue = Math.Round(wd, 0)
            spnwd.Enabled = True
        Catch ex As Exception
            spnwd.Enabled = False
        End Try
        Try
            spnx.EditValue = Math.Round(tx, 0)
            spnx.Enabled = True
        Catch ex As Exception
            spnx.Enabled = False
        End Try
        Try
            spnY.EditValue = Math.Round(ty, 0)
            spnY.Enabled = True
        Catch ex As Exception
            spnY.Enabled = False
        End Try

        ' The same objpdf is assigned to two variables, so the contents, title and subject reads
        ' and the icon-type read all look at one object.
        objann = objpdf
        objTxtann = objpdf
        ' Popup windows are turned on for the viewer whenever the annotation panel is filled.
        AxVSPDFEdit1.enablePopupWindows = True
        Try

            txtappcontents.Text = objann.contents
            txtappcontents.Enabled = True
        Catch ex As Exception
            txtappcontents.Enabled = False
        End Try
        Try
            txttitle.Text = objann.title
            txttitle.Enabled = True
        Catch ex As Exception
            txttitle.Enabled = False
        End Try
        Try
            ' The icon list is matched by value against IconType. If the read fails, the list is
            ' disabled instead of keeping a stale selection.
            lstnticon.SelectedValue = objTxtann.IconType
            lstnticon.Enabled = True
        Catch ex As Exception
            lstnticon.Enabled = False
        End Try
        Try
            ' A trailing space is appended to the subject before it is shown.
            txtsubject.Text = objann.Subject & " "
            txtsubject.Enabled = True
        Catch ex As Exception
            txtsubject.Enabled = False
        End Try
        ' The annotation controls are shown first and the pen and fill controls are hidden
        ' afterwards. This keeps the shared pen controls out of an annotation's panel.
        annotationobject_visible(True)
        ellipseobj_visible(False)
    End Sub


    ''' <summary>
    ''' Shows or hides the text-object group: font, pen width, pen colour and character spacing.
    ''' lblpnwd, lblpnclr, spnPenWd and clrpnclr also belong to ellipseobj_visible, so a later call
    ''' to that helper overrides these four.
    ''' </summary>
    Private Sub txtobj_visible(ByVal blnvisible As Boolean)
        Try
            If blnvisible = True Then
                lblfont.Visible = True
                lblpnwd.Visible = True
                lblpnclr.Visible = True
                btnfontstyle.Visible = True
                spnPenWd.Visible = True
                clrpnclr.Visible = True
                lbltxtchrspac.Visible = True
                spnchrspc.Visible = True

            Else
                lblfont.Visible = False
                lblpnwd.Visible = False
                lblpnclr.Visible = False
                btnfontstyle.Visible = False
                spnPenWd.Visible = False
                clrpnclr.Visible = False
                lbltxtchrspac.Visible = False
                spnchrspc.Visible = False
            End If

        Catch ex As Exception
            ' Visibility errors are always logged, and they are shown in a message box only when
            ' Show_Error is set.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the label and the load-from-file button used for image objects.
    ''' </summary>
    Private Sub Imgobj_visible(ByVal blnvisible As Boolean)
        Try
            If blnvisible = True Then
                lblimage.Visible = True
                btnImgFrmFile.Visible = True
            Else
                lblimage.Visible = False
                btnImgFrmFile.Visible = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the eight annotation editors and labels together, so their labels and inputs are
    ''' always shown or hidden as one block.
    ''' </summary>
    Private Sub annotationobject_visible(ByVal blnvisible As Boolean)
        Try
            If blnvisible = False Then
                lblanncontent.Visible = False
                lbltitle.Visible = False
                lblsub.Visible = False
                txtappcontents.Visible = False
                txtsubject.Visible = False
                txttitle.Visible = False
                lstnticon.Visible = False
                lblnticon.Visible = False
            Else
                lblanncontent.Visible = True
                lbltitle.Visible = True
                lblsub.Visible = True
                txtappcontents.Visible = True
                txtsubject.Visible = True
                txttitle.Visible = True
                lstnticon.Visible = True
                lblnticon.Visible = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the pen width, pen colour and fill colour editors with their labels. Only the
    ''' fill-colour label and editor are unique to this group; the others are shared with
    ''' txtobj_visible.
    ''' </summary>
    Private Sub ellipseobj_visible(ByVal blnvisible As Boolean)
        Try
            If blnvisible = False Then

                lblpnclr.Visible = False
                lblpnwd.Visible = False
                lblFlClr.Visible = False
                spnPenWd.Visible = False
                clrpnclr.Visible = False
                clrflclr.Visible = False

            Else

                lblpnclr.Visible = True
                lblpnwd.Visible = True
                lblFlClr.Visible = True
                spnPenWd.Visible = True
                clrpnclr.Visible = True
                clrflclr.Visible = True

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on the viewer sets the tool to none, so further clicks select objects instead
    ''' of drawing. It then shows the property panel and gives focus back to the viewer.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnDblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxVSPDFEdit1.OnDblClick
        Try
            AxVSPDFEdit1.ViewerTool = vstNone
            pnlproperty.Visible = True
            AxVSPDFEdit1.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Each stamp handler follows one pattern: set blnstamps to True, then ask the viewer to start
    ''' designing a prebuilt stamp of one type. Each is wired to both a menu button and a toolbar
    ''' button.
    ''' </summary>
    Private Sub btnstampaprvd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampaprvd.ItemClick, tbtnstampAprvd.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_Approved)
        Catch ex As Exception
            ' This handler sends errors straight to a message box and does not call WriteLog or
            ' check Show_Error.
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern with the Completed stamp. Errors are logged and shown only when Show_Error is
    ''' set.
    ''' </summary>
    Private Sub btnstampCom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampcom.ItemClick, tbtnstampcom.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_Completed)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the Confidential stamp. Errors go only to a message box.
    ''' </summary>
    Private Sub btnstampCon_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampCon.ItemClick, tbtnstampconf.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_Confidential)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the Draft stamp.
    ''' </summary>
    Private Sub btnstampdrf_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampdrf.ItemClick, tbtnstampdrft.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_Draft)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the Final stamp.
    ''' </summary>
    Private Sub btnstampfnl_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampfnl.ItemClick, tbtnstampFinal.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_Final)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the For Comment stamp. Errors go only to a message box.
    ''' </summary>
    Private Sub btnstampforcom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampforcom.ItemClick, tbtnstampforcom.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_ForComment)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the For Information Only stamp.
    ''' </summary>
    Private Sub btnstampInfo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampInfo.ItemClick, tbtnstampinfo.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_ForInformationOnly)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the Not Approved stamp. Errors go only to a message box.
    ''' </summary>
    Private Sub btnstampNAprv_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampNAprv.ItemClick, tbtnstampntaprv.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_NotApproved)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the Not For Publication stamp.
    ''' </summary>
    Private Sub btnstampNtPub_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampNtpub.ItemClick, tbtnstampntpub.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_NotForPublication)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the Preliminary stamp.
    ''' </summary>
    Private Sub btnstampPrel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampPrel.ItemClick, tbtnstamppre.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_Preliminary)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the For Public Release stamp.
    ''' </summary>
    Private Sub btnstampPub_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampPub.ItemClick, tbtnstamppubr.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_ForPublicRelease)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the Void stamp. Errors go only to a message box.
    ''' </summary>
    Private Sub btnStampVoid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampvoid.ItemClick, tbtnstampvoid.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_Void)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The dynamic stamp types use the same blnstamps-then-prebuild call as the static ones.
    ''' </summary>
    Private Sub btnstampDynAprv_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampDynAprv.ItemClick, tbtnstampdynaprvd.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_DYNAMIC_APPROVED)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the dynamic Received stamp. Errors go only to a message box.
    ''' </summary>
    Private Sub btnStampDynaRcvd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStampDynaRcvd.ItemClick, tbtnstampdyn_rcvd.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_DYNAMIC_RECEIVED)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the dynamic Revised stamp.
    ''' </summary>
    Private Sub btnStampDynaRvsd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStampDynaRvsd.ItemClick, tbtnstampdyn_rvsd.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_DYNAMIC_REVISED)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the dynamic Reviewed stamp.
    ''' </summary>
    Private Sub btnstampDynaRvwd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampDynaRvwd.ItemClick, tbtnstampDyn_rvwd.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_DYNAMIC_REVIEWED)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with the dynamic Confidential stamp.
    ''' </summary>
    Private Sub btnstampDynConf_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampDynConf.ItemClick, tbtnstampDyn_conf.ItemClick
        Try
            blnstamps = True
            AxVSPDFEdit1.CreateDesignStampPreBuild(STAMP_DYNAMIC_CONFIDENTIAL)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens the custom stamp dialog. On OK, it converts the three picked colours into integers and
    ''' designs a stamp from the dialog's text and subject. Cancelling does nothing, and the Using
    ''' block disposes the dialog either way.
    ''' </summary>
    Private Sub btnstampCustom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnstampcustom.ItemClick, tbtnstampcustom.ItemClick
        Try
            Dim argb As String
            Dim RedBase, GreenBase, BlueBase, alphabase As String

            Dim colorR, colorG, colorB As Integer
            Using frmstamp As New frmPdfCustomStamp
            If frmstamp.ShowDialog = DialogResult.OK Then

                Dim clr As Color
                ' The base colour picker's value is cast to a Color. A non-Color value makes this
                ' throw, and the outer Catch handles it.
                clr = frmstamp.clrBase.EditValue
                ' Each channel becomes two hex digits. Hex gives "A" for 10, which is padded to
                ' "0A", so every channel has a fixed width before joining.
                alphabase = Hex(clr.A)
                If alphabase.Length < 2 Then
                    alphabase = "0" & alphabase
                End If
                RedBase = Hex(clr.R)
                If RedBase.Length < 2 Then
                    RedBase = "0" & RedBase
                End If
                GreenBase = Hex(clr.G)
                If GreenBase.Length < 2 Then
                    GreenBase = "0" & GreenBase
                End If
                BlueBase = Hex(clr.B)
                If BlueBase.Length < 2 Then
                    BlueBase = "0" & BlueBase
                End If
                ' Channels are joined as blue, green, red, which puts red in the lowest byte. For
                ' example, R=255, G=128, B=0 gives "0080FF", which parses to 33023. The alpha
                ' digits are not part of the result.
                argb = BlueBase & GreenBase & RedBase
                ' Parsing six hex digits always fits in Int32, topping out at 16777215 for white.
                colorB = Int32.Parse(argb, Globalization.NumberStyles.HexNumber)

                ' The same conversion is repeated for the first gradient picker, and its result
                ' goes into colorG.
                clr = frmstamp.clrgrd1.EditValue
                alphabase = Hex(clr.A)
                If alphabase.Length < 2 Then
                    alphabase = "0" & alphabase
                End If
                RedBase = Hex(clr.R)
                If RedBase.Length < 2 Then
                    RedBase = "0" & RedBase
                End If
                GreenBase = Hex(clr.G)
                If GreenBase.Length < 2 Then
                    GreenBase = "0" & GreenBase
                End If
                BlueBase = Hex(clr.B)
                If BlueBase.Length < 2 Then
                    BlueBase = "0" & BlueBase
                End If
                argb = BlueBase & GreenBase & RedBase
                colorG = Int32.Parse(argb, Globalization.NumberStyles.HexNumber)

                ' The same conversion is repeated for the second gradient picker, and its result
                ' goes into colorR.
                clr = frmstamp.clrgrd2.EditValue
                alphabase = Hex(clr.A)
                If alphabase.Length < 2 Then
                    alphabase = "0" & alphabase
                End If
                RedBase = Hex(clr.R)
                If RedBase.Length < 2 Then
                    RedBase = "0" & RedBase
                End If
                GreenBase = Hex(clr.G)
                If GreenBase.Length < 2 Then
                    GreenBase = "0" & GreenBase
                End If
                BlueBase = Hex(clr.B)
                If BlueBase.Length < 2 Then
                    BlueBase = "0" & BlueBase
                End If
                argb = BlueBase & GreenBase & RedBase
                colorR = Int32.Parse(argb, Globalization.NumberStyles.HexNumber)

                blnstamps = True
                ' Stamp text and subject are trimmed before use. The integers are passed in the
                ' order colorB, colorG, colorR, which are the base, first gradient and second
                ' gradient colours.
                AxVSPDFEdit1.CreateDesignStampEx(frmstamp.txtstamp.Text.Trim, frmstamp.txtsub.Text.Trim, colorB, colorG, colorR)

            End If
            End Using

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Keeps a single find window. blnfrmfind records that it was created, so later clicks only
    ''' show and focus the existing window instead of building a new one.
    ''' </summary>
    Private Sub btnSearch_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSearch.ItemClick, tbtnsearch.ItemClick
        Try
            If blnfrmfind = False Then
                objFrmFind = New frmpdfFind
                ' Setting Owner to this form keeps the find window above the editor and ties it to
                ' the editor's lifetime.
                objFrmFind.Owner = Me
                blnfrmfind = True

            End If
            objFrmFind.Show()
            objFrmFind.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
