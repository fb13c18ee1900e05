' Lays out the item view's controls for two window shapes and scrolls the control panel. landscape
' and square each assign fixed bounds to the same set of controls and end by setting ClientSize,
' so whichever ran last decides the layout. cmdUp and cmdDown move pnlCtl vertically in 20-pixel
' steps between fixed limits. The scroll handlers read only pnlCtl.Top, so they apply to either
' layout.
Partial Public Class frmItemView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wide layout with a 320 x 216 client area; pnlCtl starts at Top 26, which is also the limit
    ''' cmdUp_Click scrolls back to.
    ''' </summary>
    Protected Function landscape()
        Me.pnlCtl.Location = New System.Drawing.Point(0, 26)
        Me.pnlCtl.Size = New System.Drawing.Size(222, 440)

        ' The scroll buttons sit at x 260, right of pnlCtl's 222-pixel width, so pnlCtl never
        ' covers them. cmdUp's Top matches pnlCtl's starting Top.
        Me.cmdUp.Bounds = New Rectangle(260, 26, 16, 16)
        Me.cmdDown.Bounds = New Rectangle(260, 144, 16, 16)

        Me.ImageList1.ImageSize = New System.Drawing.Size(20, 20)
        Me.lblType.Location = New System.Drawing.Point(24, 16)
        Me.lblType.Size = New System.Drawing.Size(40, 20)


        Me.lblColID.Location = New System.Drawing.Point(104, 16)
        Me.lblColID.Size = New System.Drawing.Size(40, 20)

        Me.lblLTID.Location = New System.Drawing.Point(152, 16)
        Me.lblLTID.Size = New System.Drawing.Size(24, 20)

        Me.pnlCategory.Location = New System.Drawing.Point(0, 8)
        Me.pnlCategory.Size = New System.Drawing.Size(307, 190)
        Me.cmdDelete.Location = New System.Drawing.Point(110, 150)
        Me.cmdDelete.Size = New System.Drawing.Size(49, 20)
        Me.cmdValuesNew.Location = New System.Drawing.Point(62, 150)
        Me.cmdValuesNew.Size = New System.Drawing.Size(43, 20)
        Me.cmdValuesDone.Location = New System.Drawing.Point(14, 150)
        Me.cmdValuesDone.Size = New System.Drawing.Size(43, 20)
        ' lstValue ends at y 140 (10 + 130), leaving a 10-pixel gap above the value buttons at y
        ' 150.
        Me.lstValue.Location = New System.Drawing.Point(8, 10)
        Me.lstValue.Size = New System.Drawing.Size(250, 130)

        Me.lblName.Location = New System.Drawing.Point(16, 16)

        Me.pnlNew.Location = New System.Drawing.Point(30, 32)
        Me.pnlNew.Size = New System.Drawing.Size(230, 110)
        Me.cmdCancel.Location = New System.Drawing.Point(106, 86)
        Me.cmdOK.Location = New System.Drawing.Point(18, 86)
        Me.txtNew.Location = New System.Drawing.Point(6, 46)
        Me.txtNew.Size = New System.Drawing.Size(212, 22)


        Me.Labelctg.Location = New System.Drawing.Point(10, 14)
        Me.Labelctg.Size = New System.Drawing.Size(206, 24)
        Me.TreeView1.Size = New System.Drawing.Size(307, 80)


        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Size = New System.Drawing.Size(307, 28)
        ' CboViews spans x 120 to 307, ending at Panel2's right edge; lblListName (1 to 121)
        ' overlaps it by one pixel.
        Me.CboViews.Location = New System.Drawing.Point(120, 3)
        Me.CboViews.Size = New System.Drawing.Size(187, 20)
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size = New System.Drawing.Size(120, 20)
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.Panel3.Location = New System.Drawing.Point(0, 160)
        Me.Panel3.Size = New System.Drawing.Size(307, 28)
        ' The indent controls sit edge to edge: decrease 4 to 32, txtIndent 32 to 48, increase 48
        ' to 76, then the label at 78.
        Me.cmdDecreaseIndent.Location = New System.Drawing.Point(4, 5)
        Me.cmdDecreaseIndent.Size = New System.Drawing.Size(28, 22)
        Me.cmdIncreaseIndent.Location = New System.Drawing.Point(48, 5)
        Me.cmdIncreaseIndent.Size = New System.Drawing.Size(28, 22)
        Me.txtIndent.Location = New System.Drawing.Point(32, 5)
        Me.txtIndent.Size = New System.Drawing.Size(16, 22)
        Me.Labelidnt.Location = New System.Drawing.Point(78, 8)
        Me.Labelidnt.Size = New System.Drawing.Size(40, 16)
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(320, 216)

    End Function
    ''' <summary>
    ''' Narrow layout with a 240 x 214 client area and a taller pnlCtl (603 against 440). pnlCtl
    ''' starts at Top 24.
    ''' </summary>
    Protected Function square()
        Me.cmdUp.Bounds = New Rectangle(207, 26, 16, 16)
        Me.cmdDown.Bounds = New Rectangle(207, 130, 16, 16)
        ' The negative Left moves pnlCtl 15 pixels past the form's left edge.
        Me.pnlCtl.Location = New System.Drawing.Point(-15, 24)
        Me.pnlCtl.Size = New System.Drawing.Size(220, 603)
        Me.ImageList1.ImageSize = New System.Drawing.Size(20, 20)
        Me.lblType.Location = New System.Drawing.Point(24, 16)
        Me.lblType.Size = New System.Drawing.Size(40, 20)

        Me.lblColID.Location = New System.Drawing.Point(90, 16)
        Me.lblColID.Size = New System.Drawing.Size(40, 20)

        Me.lblLTID.Location = New System.Drawing.Point(132, 16)
        Me.lblLTID.Size = New System.Drawing.Size(24, 20)
        Me.pnlCategory.Location = New System.Drawing.Point(0, 8)
        Me.pnlCategory.Size = New System.Drawing.Size(235, 168)
        Me.cmdDelete.Location = New System.Drawing.Point(129, 168)
        Me.cmdDelete.Size = New System.Drawing.Size(49, 20)
        Me.cmdValuesNew.Location = New System.Drawing.Point(75, 166)
        Me.cmdValuesNew.Size = New System.Drawing.Size(43, 20)
        Me.cmdValuesDone.Location = New System.Drawing.Point(16, 166)
        Me.cmdValuesDone.Size = New System.Drawing.Size(43, 20)
        ' lstValue ends at y 156 (56 + 100), above the value buttons at y 166 and 168.
        Me.lstValue.Location = New System.Drawing.Point(0, 56)
        Me.lstValue.Size = New System.Drawing.Size(220, 100)

        Me.lblName.Location = New System.Drawing.Point(16, 16)
        Me.pnlNew.Location = New System.Drawing.Point(0, 50)
        Me.pnlNew.Size = New System.Drawing.Size(225, 110)
        Me.cmdCancel.Location = New System.Drawing.Point(106, 86)
        Me.cmdOK.Location = New System.Drawing.Point(18, 86)
        Me.txtNew.Location = New System.Drawing.Point(6, 46)
        Me.txtNew.Size = New System.Drawing.Size(212, 22)
        Me.Labelctg.Location = New System.Drawing.Point(10, 14)
        Me.Labelctg.Size() = New System.Drawing.Size(208, 24)
        Me.TreeView1.Size() = New System.Drawing.Size(225, 110)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Size() = New System.Drawing.Size(227, 28)
        ' CboViews spans x 132 to 224, inside Panel2's 227-pixel width; lblListName (1 to 134)
        ' overlaps it by two pixels.
        Me.CboViews.Location = New System.Drawing.Point(132, 3)
        Me.CboViews.Size() = New System.Drawing.Size(92, 23)
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size() = New System.Drawing.Size(133, 20)
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.Panel3.Location = New System.Drawing.Point(0, 158)
        Me.Panel3.Size() = New System.Drawing.Size(227, 28)
        ' The indent controls are still edge to edge but shifted 2 pixels left: 2 to 30, 30 to 46,
        ' 46 to 74.
        Me.cmdDecreaseIndent.Location = New System.Drawing.Point(2, 5)
        Me.cmdDecreaseIndent.Size() = New System.Drawing.Size(28, 22)
        Me.cmdIncreaseIndent.Location = New System.Drawing.Point(46, 5)
        Me.cmdIncreaseIndent.Size() = New System.Drawing.Size(28, 22)
        Me.txtIndent.Location = New System.Drawing.Point(30, 5)
        Me.txtIndent.Size() = New System.Drawing.Size(16, 22)
        Me.Labelidnt.Location = New System.Drawing.Point(78, 8)
        Me.Labelidnt.Size() = New System.Drawing.Size(40, 16)
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(240, 214)
    End Function
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        ' The limit is checked before the step, so the final click can pass 26. From landscape's
        ' lowest Top of -374, the clicks climb to 6 and then stop at 26.
        If pnlCtl.Top < 26 Then
            ' pnlCtl's Top can become negative, so it overlaps the top strip. Panel2 is brought to
            ' the front before each move so the list name and view selector stay in front of the
            ' moved panel.
            Me.Panel2.BringToFront()
            pnlCtl.Top += 20
        End If
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        ' From landscape's start of 26, nineteen clicks reach -354, which is still above -370, so
        ' one more click gives -374 before the limit stops scrolling.
        If pnlCtl.Top > -370 Then
            Me.Panel2.BringToFront()
            pnlCtl.Top -= 20
        End If
    End Sub
End Class
