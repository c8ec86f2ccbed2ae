Partial Class frmSettings
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(875, 558)
        Me.TabPage2.TabIndex = 8
        Me.TabPage2.Text = "TabPage2"
        '
        '_fraBase_8
        '
        Me._fraBase_8.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_8.Controls.Add(Me.chkDontCheckUpdates)
        Me._fraBase_8.Controls.Add(Me.fraHeaderDetail)
        Me._fraBase_8.Controls.Add(Me.Frame17)
        Me._fraBase_8.Controls.Add(Me.fraReplace)
        Me._fraBase_8.Controls.Add(Me._Frame9_0)
        Me._fraBase_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_8.Location = New System.Drawing.Point(3, 6)
        Me._fraBase_8.Name = "_fraBase_8"
        Me._fraBase_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_8.Size = New System.Drawing.Size(801, 481)
        Me._fraBase_8.TabIndex = 60
        Me._fraBase_8.TabStop = False
        '
        'fraHeaderDetail
        '
        Me.fraHeaderDetail.BackColor = System.Drawing.SystemColors.Control
        Me.fraHeaderDetail.Controls.Add(Me._lblCboCols_86)
        Me.fraHeaderDetail.Controls.Add(Me._lblCboCols_85)
        Me.fraHeaderDetail.Controls.Add(Me._chkHeaderDetailFillIgnore_1)
        Me.fraHeaderDetail.Controls.Add(Me._chkHeaderDetailFillIgnore_0)
        Me.fraHeaderDetail.Controls.Add(Me._chkHeaderDetailFillColor_1)
        Me.fraHeaderDetail.Controls.Add(Me._txtHeaderDetailFillCell_1)
        Me.fraHeaderDetail.Controls.Add(Me._chkHeaderDetailFillColor_0)
        Me.fraHeaderDetail.Controls.Add(Me._txtHeaderDetailFillCell_0)
        Me.fraHeaderDetail.Controls.Add(Me._cboCol_86)
        Me.fraHeaderDetail.Controls.Add(Me._chkHeaderDetailCase_1)
        Me.fraHeaderDetail.Controls.Add(Me._chkHeaderDetailAnywhere_0)
        Me.fraHeaderDetail.Controls.Add(Me._txtHeaderDetailID_1)
        Me.fraHeaderDetail.Controls.Add(Me._chkHeaderDetailCase_0)
        Me.fraHeaderDetail.Controls.Add(Me._chkHeaderDetailAnywhere_1)
        Me.fraHeaderDetail.Controls.Add(Me._txtHeaderDetailID_0)
        Me.fraHeaderDetail.Controls.Add(Me._cboCol_85)
        Me.fraHeaderDetail.Controls.Add(Me._lbl_89)
        Me.fraHeaderDetail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraHeaderDetail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraHeaderDetail.Location = New System.Drawing.Point(-2, 283)
        Me.fraHeaderDetail.Name = "fraHeaderDetail"
        Me.fraHeaderDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraHeaderDetail.Size = New System.Drawing.Size(692, 73)
        Me.fraHeaderDetail.TabIndex = 186
        Me.fraHeaderDetail.TabStop = False
        Me.fraHeaderDetail.Text = "Header Detail Identification             Case   Any            Fill Color   Cell      " &
    "  Ignore"
        Me.fraHeaderDetail.Visible = False
        '
        '_lblCboCols_86
        '
        Me._lblCboCols_86.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_86.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_86.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_86.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_86.Location = New System.Drawing.Point(383, 36)
        Me._lblCboCols_86.Name = "_lblCboCols_86"
        Me._lblCboCols_86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_86.Size = New System.Drawing.Size(57, 17)
        Me._lblCboCols_86.TabIndex = 202
        Me._lblCboCols_86.Text = "HdrDet2"
        Me._lblCboCols_86.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblCboCols_85
        '
        Me._lblCboCols_85.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_85.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_85.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_85.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_85.Location = New System.Drawing.Point(383, 19)
        Me._lblCboCols_85.Name = "_lblCboCols_85"
        Me._lblCboCols_85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_85.Size = New System.Drawing.Size(57, 17)
        Me._lblCboCols_85.TabIndex = 187
        Me._lblCboCols_85.Text = "HdrDet1"
        Me._lblCboCols_85.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_txtHeaderDetailFillCell_1
        '
        Me._txtHeaderDetailFillCell_1.AcceptsReturn = True
        Me._txtHeaderDetailFillCell_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtHeaderDetailFillCell_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtHeaderDetailFillCell_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtHeaderDetailFillCell_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtHeaderDetailFillCell_1.Location = New System.Drawing.Point(312, 40)
        Me._txtHeaderDetailFillCell_1.MaxLength = 0
        Me._txtHeaderDetailFillCell_1.Name = "_txtHeaderDetailFillCell_1"
        Me._txtHeaderDetailFillCell_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtHeaderDetailFillCell_1.Size = New System.Drawing.Size(33, 20)
        Me._txtHeaderDetailFillCell_1.TabIndex = 197
        Me._txtHeaderDetailFillCell_1.Tag = "txtHeaderDetailFillCell"
        '
        '_txtHeaderDetailFillCell_0
        '
        Me._txtHeaderDetailFillCell_0.AcceptsReturn = True
        Me._txtHeaderDetailFillCell_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtHeaderDetailFillCell_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtHeaderDetailFillCell_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtHeaderDetailFillCell_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtHeaderDetailFillCell_0.Location = New System.Drawing.Point(312, 16)
        Me._txtHeaderDetailFillCell_0.MaxLength = 0
        Me._txtHeaderDetailFillCell_0.Name = "_txtHeaderDetailFillCell_0"
        Me._txtHeaderDetailFillCell_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtHeaderDetailFillCell_0.Size = New System.Drawing.Size(33, 20)
        Me._txtHeaderDetailFillCell_0.TabIndex = 195
        Me._txtHeaderDetailFillCell_0.Tag = "txtHeaderDetailFillCell"
        '
        '_txtHeaderDetailID_1
        '
        Me._txtHeaderDetailID_1.AcceptsReturn = True
        Me._txtHeaderDetailID_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtHeaderDetailID_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtHeaderDetailID_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtHeaderDetailID_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtHeaderDetailID_1.Location = New System.Drawing.Point(56, 40)
        Me._txtHeaderDetailID_1.MaxLength = 0
        Me._txtHeaderDetailID_1.Name = "_txtHeaderDetailID_1"
        Me._txtHeaderDetailID_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtHeaderDetailID_1.Size = New System.Drawing.Size(129, 20)
        Me._txtHeaderDetailID_1.TabIndex = 191
        Me._txtHeaderDetailID_1.Tag = "txtHeaderDetailID"
        '
        '_txtHeaderDetailID_0
        '
        Me._txtHeaderDetailID_0.AcceptsReturn = True
        Me._txtHeaderDetailID_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtHeaderDetailID_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtHeaderDetailID_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtHeaderDetailID_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtHeaderDetailID_0.Location = New System.Drawing.Point(56, 16)
        Me._txtHeaderDetailID_0.MaxLength = 0
        Me._txtHeaderDetailID_0.Name = "_txtHeaderDetailID_0"
        Me._txtHeaderDetailID_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtHeaderDetailID_0.Size = New System.Drawing.Size(129, 20)
        Me._txtHeaderDetailID_0.TabIndex = 188
        Me._txtHeaderDetailID_0.Tag = "txtHeaderDetailID"
        '
        'Frame17
        '
        Me.Frame17.BackColor = System.Drawing.SystemColors.Control
        Me.Frame17.Controls.Add(Me.dtpDupNumStart)
        Me.Frame17.Controls.Add(Me._lbl_11)
        Me.Frame17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame17.Location = New System.Drawing.Point(535, 34)
        Me.Frame17.Name = "Frame17"
        Me.Frame17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame17.Size = New System.Drawing.Size(215, 81)
        Me.Frame17.TabIndex = 122
        Me.Frame17.TabStop = False
        Me.Frame17.Text = "Limit Search for Duplicate Numbers"
        Me.Frame17.Visible = False
        '
        'dtpDupNumStart
        '
        Me.dtpDupNumStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDupNumStart.Location = New System.Drawing.Point(6, 19)
        Me.dtpDupNumStart.Name = "dtpDupNumStart"
        Me.dtpDupNumStart.Size = New System.Drawing.Size(82, 20)
        Me.dtpDupNumStart.TabIndex = 125
        Me.dtpDupNumStart.Tag = "dtpDupNumStart"
        Me.dtpDupNumStart.Value = New Date(2010, 1, 1, 0, 0, 0, 0)
        '
        '_lbl_11
        '
        Me._lbl_11.AutoSize = True
        Me._lbl_11.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_11.Location = New System.Drawing.Point(112, 16)
        Me._lbl_11.Name = "_lbl_11"
        Me._lbl_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_11.Size = New System.Drawing.Size(55, 14)
        Me._lbl_11.TabIndex = 124
        Me._lbl_11.Text = "Start Date"
        '
        '_Frame9_0
        '
        Me._Frame9_0.BackColor = System.Drawing.SystemColors.Control
        Me._Frame9_0.Controls.Add(Me.txtPartNoSep)
        Me._Frame9_0.Controls.Add(Me._optPartNo_1)
        Me._Frame9_0.Controls.Add(Me._optPartNo_0)
        Me._Frame9_0.Controls.Add(Me._optPartNo_2)
        Me._Frame9_0.Controls.Add(Me._optPartNo_3)
        Me._Frame9_0.Controls.Add(Me._lbl_15)
        Me._Frame9_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame9_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame9_0.Location = New System.Drawing.Point(198, 115)
        Me._Frame9_0.Name = "_Frame9_0"
        Me._Frame9_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame9_0.Size = New System.Drawing.Size(225, 81)
        Me._Frame9_0.TabIndex = 103
        Me._Frame9_0.TabStop = False
        Me._Frame9_0.Text = "Placement of Part No."
        Me._Frame9_0.Visible = False
        '
        'txtPartNoSep
        '
        Me.txtPartNoSep.AcceptsReturn = True
        Me.txtPartNoSep.BackColor = System.Drawing.SystemColors.Window
        Me.txtPartNoSep.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPartNoSep.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartNoSep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPartNoSep.Location = New System.Drawing.Point(128, 48)
        Me.txtPartNoSep.MaxLength = 0
        Me.txtPartNoSep.Name = "txtPartNoSep"
        Me.txtPartNoSep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPartNoSep.Size = New System.Drawing.Size(41, 20)
        Me.txtPartNoSep.TabIndex = 108
        Me.txtPartNoSep.Tag = "txtPartNoSep"
        Me.txtPartNoSep.Text = "/"
        '
        '_optPartNo_1
        '
        Me._optPartNo_1.AutoSize = True
        Me._optPartNo_1.BackColor = System.Drawing.SystemColors.Control
        Me._optPartNo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPartNo_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPartNo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPartNo_1.Location = New System.Drawing.Point(16, 32)
        Me._optPartNo_1.Name = "_optPartNo_1"
        Me._optPartNo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPartNo_1.Size = New System.Drawing.Size(102, 18)
        Me._optPartNo_1.TabIndex = 107
        Me._optPartNo_1.TabStop = True
        Me._optPartNo_1.Tag = "optPartNo"
        Me._optPartNo_1.Text = "In Front of Desc"
        Me._optPartNo_1.UseVisualStyleBackColor = False
        '
        '_optPartNo_0
        '
        Me._optPartNo_0.AutoSize = True
        Me._optPartNo_0.BackColor = System.Drawing.SystemColors.Control
        Me._optPartNo_0.Checked = True
        Me._optPartNo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPartNo_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPartNo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPartNo_0.Location = New System.Drawing.Point(16, 16)
        Me._optPartNo_0.Name = "_optPartNo_0"
        Me._optPartNo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPartNo_0.Size = New System.Drawing.Size(50, 18)
        Me._optPartNo_0.TabIndex = 106
        Me._optPartNo_0.TabStop = True
        Me._optPartNo_0.Tag = "optPartNo"
        Me._optPartNo_0.Text = "None"
        Me._optPartNo_0.UseVisualStyleBackColor = False
        '
        '_optPartNo_2
        '
        Me._optPartNo_2.AutoSize = True
        Me._optPartNo_2.BackColor = System.Drawing.SystemColors.Control
        Me._optPartNo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPartNo_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPartNo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPartNo_2.Location = New System.Drawing.Point(120, 32)
        Me._optPartNo_2.Name = "_optPartNo_2"
        Me._optPartNo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPartNo_2.Size = New System.Drawing.Size(78, 18)
        Me._optPartNo_2.TabIndex = 105
        Me._optPartNo_2.TabStop = True
        Me._optPartNo_2.Tag = "optPartNo"
        Me._optPartNo_2.Text = "After Desc"
        Me._optPartNo_2.UseVisualStyleBackColor = False
        '
        '_optPartNo_3
        '
        Me._optPartNo_3.AutoSize = True
        Me._optPartNo_3.BackColor = System.Drawing.SystemColors.Control
        Me._optPartNo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPartNo_3.Enabled = False
        Me._optPartNo_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPartNo_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPartNo_3.Location = New System.Drawing.Point(120, 16)
        Me._optPartNo_3.Name = "_optPartNo_3"
        Me._optPartNo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPartNo_3.Size = New System.Drawing.Size(86, 18)
        Me._optPartNo_3.TabIndex = 104
        Me._optPartNo_3.TabStop = True
        Me._optPartNo_3.Tag = "optPartNo"
        Me._optPartNo_3.Text = "Custom Field"
        Me._optPartNo_3.UseVisualStyleBackColor = False
        '
        '_lbl_15
        '
        Me._lbl_15.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_15.Location = New System.Drawing.Point(8, 48)
        Me._lbl_15.Name = "_lbl_15"
        Me._lbl_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_15.Size = New System.Drawing.Size(113, 17)
        Me._lbl_15.TabIndex = 109
        Me._lbl_15.Text = "Desc PartNo separator"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(875, 558)
        Me.TabPage3.TabIndex = 9
        Me.TabPage3.Text = "TabPage3"
        '
        'lblCopyRight
        '
        Me.lblCopyRight.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyRight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopyRight.Location = New System.Drawing.Point(8, 619)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyRight.Size = New System.Drawing.Size(673, 17)
        Me.lblCopyRight.TabIndex = 2
        Me.lblCopyRight.Text = "Copyright 2007-2016 LorveTor Corp Sampletown USA. All Rights Reserved"
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(12, 594)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(857, 25)
        Me.lblMsg.TabIndex = 1
        Me.lblMsg.Text = "Status Msg Area"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1035, 645)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.cmdReturn)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSaveSettings)
        Me.Controls.Add(Me.ssTab1)
        Me.Controls.Add(Me.lblCopyRight)
        Me.Controls.Add(Me.lblMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "frmSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "LorveTor TransImporter4 Settings"
        Me.frmSort.ResumeLayout(False)
        Me.fraTaxMapping.ResumeLayout(False)
        Me.fraTaxMapping.PerformLayout()
        Me._Frame5_1.ResumeLayout(False)
        Me._Frame5_1.PerformLayout()
        Me.fraDoTrans.ResumeLayout(False)
        Me.fraReplace.ResumeLayout(False)
        Me.fraReplace.PerformLayout()
        Me.fraAlternates.ResumeLayout(False)
        Me.fraAlternates.PerformLayout()
        Me.fraFldcEnhancements.ResumeLayout(False)
        Me.fraFldcEnhancements.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me._fraItemsSpecial_0.ResumeLayout(False)
        Me._fraItemsSpecial_0.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.fraDeluxeSettings.ResumeLayout(False)
        Me.fraDeluxeSettings.PerformLayout()
        Me.grpItemUnitsPer.ResumeLayout(False)
        Me.grpItemUnitsPer.PerformLayout()
        Me.fraItemAccnts.ResumeLayout(False)
        Me.fraItemAccnts.PerformLayout()
        Me.ssTab1.ResumeLayout(False)
        Me.ssTab1_Items.ResumeLayout(False)
        Me.tabCtlItems.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me._fraBase_2.ResumeLayout(False)
        Me.fraItems.ResumeLayout(False)
        Me.fraItems.PerformLayout()
        Me._Frame3_0.ResumeLayout(False)
        Me.fraItemOther.ResumeLayout(False)
        Me.fraItemOther.PerformLayout()
        Me.fraItemLookup.ResumeLayout(False)
        Me.fraItemLookup.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.fraAssembliesO.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.fraAssembliesComp.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.ssTab1_Other.ResumeLayout(False)
        Me._fraBase_1.ResumeLayout(False)
        Me._fraBase_1.PerformLayout()
        Me._Frame5_5.ResumeLayout(False)
        Me.fraAdjustCustomerName.ResumeLayout(False)
        Me.fraAdjustCustomerName.PerformLayout()
        Me._fraQBOE_0.ResumeLayout(False)
        Me.fraAddIfErr.ResumeLayout(False)
        Me.fraAddIfErr.PerformLayout()
        Me.ssTab1_Taxes.ResumeLayout(False)
        Me._fraBase_0.ResumeLayout(False)
        Me.fraTaxes.ResumeLayout(False)
        Me.fraTaxes.PerformLayout()
        Me.fraTaxesCustomer.ResumeLayout(False)
        Me.fraTaxesCustomer.PerformLayout()
        Me.tabItemExpansions.ResumeLayout(False)
        Me._fraBase_3.ResumeLayout(False)
        Me._fraBase_3.PerformLayout()
        Me.grpExpands.ResumeLayout(False)
        Me.grpExpandsGroup.ResumeLayout(False)
        Me.grpExpandsGroup.PerformLayout()
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me._fraBase_4.ResumeLayout(False)
        Me.grpWording.ResumeLayout(False)
        Me.grpWording.PerformLayout()
        Me.grpFormatting.ResumeLayout(False)
        Me.grpFormatting.PerformLayout()
        Me.ssTab1_Custom.ResumeLayout(False)
        Me._fraBase_5.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.frmIgnoreCol.ResumeLayout(False)
        Me.frmIgnoreCol.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.ssTab1_Control.ResumeLayout(False)
        Me._fraBase_6.ResumeLayout(False)
        Me.TabLookupRep.ResumeLayout(False)
        Me._fraBase_7.ResumeLayout(False)
        Me._fraBase_7.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me._fraBase_8.ResumeLayout(False)
        Me._fraBase_8.PerformLayout()
        Me.fraHeaderDetail.ResumeLayout(False)
        Me.fraHeaderDetail.PerformLayout()
        Me.Frame17.ResumeLayout(False)
        Me.Frame17.PerformLayout()
        Me._Frame9_0.ResumeLayout(False)
        Me._Frame9_0.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
