Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart20()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
    Me._chks_17.Text = "Not Used 17"
    Me._chks_17.UseVisualStyleBackColor = True
    Me._chks_14.AutoSize = True
    Me._chks_14.Location = New System.Drawing.Point(50, 115)
    Me._chks_14.Name = "_chks_14"
    Me._chks_14.Size = New System.Drawing.Size(85, 18)
    Me._chks_14.TabIndex = 2
    Me._chks_14.Text = "Not Used 14"
    Me._chks_14.UseVisualStyleBackColor = True
    Me._chks_10.AutoSize = True
    Me._chks_10.Location = New System.Drawing.Point(50, 84)
    Me._chks_10.Name = "_chks_10"
    Me._chks_10.Size = New System.Drawing.Size(85, 18)
    Me._chks_10.TabIndex = 1
    Me._chks_10.Text = "Not Used 10"
    Me._chks_10.UseVisualStyleBackColor = True
    Me._chks_3.AutoSize = True
    Me._chks_3.Location = New System.Drawing.Point(50, 60)
    Me._chks_3.Name = "_chks_3"
    Me._chks_3.Size = New System.Drawing.Size(79, 18)
    Me._chks_3.TabIndex = 0
    Me._chks_3.Text = "Not Used 3"
    Me._chks_3.UseVisualStyleBackColor = True
    Me.TabInternal2.BackColor = System.Drawing.SystemColors.Control
    Me.TabInternal2.Controls.Add(Me._fraBase_5)
    Me.TabInternal2.Location = New System.Drawing.Point(4, 22)
    Me.TabInternal2.Name = "TabInternal2"
    Me.TabInternal2.Padding = New System.Windows.Forms.Padding(3)
    Me.TabInternal2.Size = New System.Drawing.Size(925, 637)
    Me.TabInternal2.TabIndex = 16
    Me.TabInternal2.Text = "Internal 2"
    Me._fraBase_5.BackColor = System.Drawing.SystemColors.Control
    Me._fraBase_5.Controls.Add(Me._chks_15)
    Me._fraBase_5.Controls.Add(Me._chks_9)
    Me._fraBase_5.Controls.Add(Me._chks_7)
    Me._fraBase_5.Controls.Add(Me._chks_8)
    Me._fraBase_5.Controls.Add(Me._chks_5)
    Me._fraBase_5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._fraBase_5.ForeColor = System.Drawing.SystemColors.ControlText
    Me._fraBase_5.Location = New System.Drawing.Point(6, 11)
    Me._fraBase_5.Name = "_fraBase_5"
    Me._fraBase_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._fraBase_5.Size = New System.Drawing.Size(652, 456)
    Me._fraBase_5.TabIndex = 95
    Me._fraBase_5.TabStop = False
    Me._chks_8.BackColor = System.Drawing.SystemColors.Control
    Me._chks_8.Cursor = System.Windows.Forms.Cursors.Default
    Me._chks_8.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._chks_8.ForeColor = System.Drawing.SystemColors.ControlText
    Me._chks_8.Location = New System.Drawing.Point(280, 72)
    Me._chks_8.Name = "_chks_8"
    Me._chks_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._chks_8.Size = New System.Drawing.Size(233, 17)
    Me._chks_8.TabIndex = 444
    Me._chks_8.Text = "ReDo Temp - where did it go"
    Me._chks_8.UseVisualStyleBackColor = False
    Me.PB.Location = New System.Drawing.Point(11, 696)
    Me.PB.Name = "PB"
    Me.PB.Size = New System.Drawing.Size(928, 10)
    Me.PB.TabIndex = 573
    Me.lblCopyRight.AutoSize = True
    Me.lblCopyRight.BackColor = System.Drawing.SystemColors.Control
    Me.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblCopyRight.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblCopyRight.Location = New System.Drawing.Point(9, 772)
    Me.lblCopyRight.Name = "lblCopyRight"
    Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblCopyRight.Size = New System.Drawing.Size(399, 14)
    Me.lblCopyRight.TabIndex = 363
    Me.lblCopyRight.Text = "Copyright 2011-2018 LorveTor Corp. Exampleville, ST USA. All Rights Reserved."
    Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
    Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblMsg.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblMsg.Location = New System.Drawing.Point(8, 714)
    Me.lblMsg.Name = "lblMsg"
    Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblMsg.Size = New System.Drawing.Size(1003, 41)
    Me.lblMsg.TabIndex = 362
    Me.lblMsg.Text = "lblMsg"
    Me.pnlNavigate.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.pnlNavigate.Controls.Add(Me.chkShowFileControlDetails)
    Me.pnlNavigate.Controls.Add(Me.pnlPlacementFileStuffNormal)
    Me.pnlNavigate.Controls.Add(Me.lblExpertInstructions)
    Me.pnlNavigate.Controls.Add(Me.lblAd)
    Me.pnlNavigate.Controls.Add(Me.Label76)
    Me.pnlNavigate.Controls.Add(Me.Label77)
    Me.pnlNavigate.Controls.Add(Me.Label78)
    Me.pnlNavigate.Controls.Add(Me.Label79)
    Me.pnlNavigate.Controls.Add(Me.Label80)
    Me.pnlNavigate.Controls.Add(Me.Label81)
    Me.pnlNavigate.Controls.Add(Me.Label82)
    Me.pnlNavigate.Controls.Add(Me.cmdExpertMode)
    Me.pnlNavigate.Controls.Add(Me.cmdQB)
    Me.pnlNavigate.Controls.Add(Me.cmdNavigateGo)
    Me.pnlNavigate.Controls.Add(Me.lblNavigateFolderName)
    Me.pnlNavigate.Controls.Add(Me.lblNavigateFileName)
    Me.pnlNavigate.Controls.Add(Me.cmdNavigateBrowse)
    Me.pnlNavigate.Location = New System.Drawing.Point(1079, 27)
    Me.pnlNavigate.Name = "pnlNavigate"
    Me.pnlNavigate.Size = New System.Drawing.Size(929, 689)
    Me.pnlNavigate.TabIndex = 608
    Me.pnlNavigate.Visible = False
    Me.chkShowFileControlDetails.AutoSize = True
    Me.chkShowFileControlDetails.Location = New System.Drawing.Point(22, 577)
    Me.chkShowFileControlDetails.Name = "chkShowFileControlDetails"
    Me.chkShowFileControlDetails.Size = New System.Drawing.Size(146, 18)
    Me.chkShowFileControlDetails.TabIndex = 538
    Me.chkShowFileControlDetails.Tag = "chkShowFileControlDetails"
    Me.chkShowFileControlDetails.Text = "Show File Control Details"
    Me.chkShowFileControlDetails.UseVisualStyleBackColor = True
    Me.lblExpertInstructions.AutoSize = True
    Me.lblExpertInstructions.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblExpertInstructions.Location = New System.Drawing.Point(231, 613)
    Me.lblExpertInstructions.Name = "lblExpertInstructions"
    Me.lblExpertInstructions.Size = New System.Drawing.Size(367, 66)
    Me.lblExpertInstructions.TabIndex = 536
    Me.lblExpertInstructions.Text = "Once you have completed the setup " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with the mappings, etc. in Expert Mo" &
        "de" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you can just use this screen to import."
    Me.lblAd.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblAd.ForeColor = System.Drawing.Color.Red
    Me.lblAd.Location = New System.Drawing.Point(412, 460)
    Me.lblAd.Name = "lblAd"
    Me.lblAd.Size = New System.Drawing.Size(427, 69)
    Me.lblAd.TabIndex = 535
    Me.lblAd.Text = "lblAd"
    Me.lblAd.Visible = False
    Me.Label76.AutoSize = True
    Me.Label76.BackColor = System.Drawing.Color.Transparent
    Me.Label76.ForeColor = System.Drawing.Color.Red
    Me.Label76.Location = New System.Drawing.Point(744, 210)
    Me.Label76.Name = "Label76"
    Me.Label76.Size = New System.Drawing.Size(13, 112)
    Me.Label76.TabIndex = 15
    Me.Label76.Text = "/\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    Me.Label78.AutoSize = True
    Me.Label78.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label78.ForeColor = System.Drawing.Color.Red
    Me.Label78.Location = New System.Drawing.Point(640, 330)
    Me.Label78.Name = "Label78"
    Me.Label78.Size = New System.Drawing.Size(256, 88)
    Me.Label78.TabIndex = 12
    Me.Label78.Text = "3 - See Results ========> " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You may also go into your " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "QuickBooks and view " &
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Recent Transactions"
    Me.Label79.AutoSize = True
    Me.Label79.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label79.ForeColor = System.Drawing.Color.Red
    Me.Label79.Location = New System.Drawing.Point(211, 55)
    Me.Label79.Name = "Label79"
    Me.Label79.Size = New System.Drawing.Size(296, 44)
    Me.Label79.TabIndex = 11
    Me.Label79.Text = "2 - Click on Import below or the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Go Import button"
    Me.Label80.AutoSize = True
    Me.Label80.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label80.ForeColor = System.Drawing.Color.Red
    Me.Label80.Location = New System.Drawing.Point(27, 30)
    Me.Label80.Name = "Label80"
    Me.Label80.Size = New System.Drawing.Size(595, 22)
    Me.Label80.TabIndex = 10
    Me.Label80.Text = "1 - Select a File or Drag and Drop a file anywhere on this screen"
    Me.Label81.AutoSize = True
    Me.Label81.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label81.Location = New System.Drawing.Point(19, 210)
    Me.Label81.Name = "Label81"
    Me.Label81.Size = New System.Drawing.Size(82, 19)
    Me.Label81.TabIndex = 9
    Me.Label81.Text = "In Folder:"
    Me.Label82.AutoSize = True
    Me.Label82.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label82.Location = New System.Drawing.Point(197, 159)
    Me.Label82.Name = "Label82"
    Me.Label82.Size = New System.Drawing.Size(154, 19)
    Me.Label82.TabIndex = 8
    Me.Label82.Text = "Selected File Name"
    Me.lblNavigateFolderName.AutoSize = True
    Me.lblNavigateFolderName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.lblNavigateFolderName.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblNavigateFolderName.ForeColor = System.Drawing.SystemColors.ControlLight
    Me.lblNavigateFolderName.Location = New System.Drawing.Point(106, 210)
    Me.lblNavigateFolderName.Name = "lblNavigateFolderName"
    Me.lblNavigateFolderName.Size = New System.Drawing.Size(105, 18)
    Me.lblNavigateFolderName.TabIndex = 2
    Me.lblNavigateFolderName.Text = "none selected"
    Me.lblNavigateFileName.AutoSize = True
    Me.lblNavigateFileName.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblNavigateFileName.Location = New System.Drawing.Point(369, 159)
    Me.lblNavigateFileName.Name = "lblNavigateFileName"
    Me.lblNavigateFileName.Size = New System.Drawing.Size(105, 18)
    Me.lblNavigateFileName.TabIndex = 1
    Me.lblNavigateFileName.Text = "none selected"
    Me.lblPleaseWait.AutoSize = True
    Me.lblPleaseWait.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPleaseWait.ForeColor = System.Drawing.Color.Red
    Me.lblPleaseWait.Location = New System.Drawing.Point(364, 712)
    Me.lblPleaseWait.Name = "lblPleaseWait"
    Me.lblPleaseWait.Size = New System.Drawing.Size(347, 16)
    Me.lblPleaseWait.TabIndex = 609
    Me.lblPleaseWait.Text = "Please wait for the program to complete initialization"
    Me.FSW.EnableRaisingEvents = True
    Me.FSW.Filter = "*.IIF"
    Me.FSW.SynchronizingObject = Me
    Me.timerFunctions.Interval = 60000
    Me.tmrStatus.Interval = 10000
    Me.lblInvFromSOAuto.AutoSize = True
    Me.lblInvFromSOAuto.Location = New System.Drawing.Point(918, 7)
    Me.lblInvFromSOAuto.Name = "lblInvFromSOAuto"
    Me.lblInvFromSOAuto.Size = New System.Drawing.Size(78, 14)
    Me.lblInvFromSOAuto.TabIndex = 610
    Me.lblInvFromSOAuto.Text = "SO Automation"
    Me.lblInvFromSOAuto.Visible = False
    Me.AcceptButton = Me.cmdGo
    Me.AllowDrop = True
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.AutoScroll = True
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(1080, 799)
    Me.Controls.Add(Me.lblInvFromSOAuto)
    Me.Controls.Add(Me.SSTab1)
    Me.Controls.Add(Me.lblPleaseWait)
    Me.Controls.Add(Me.pnlNavigate)
    Me.Controls.Add(Me.PB)
    Me.Controls.Add(Me.cmdSpecialConvert)
    Me.Controls.Add(Me.cmdHideTabs)
    Me.Controls.Add(Me.lblWorkingFolder)
    Me.Controls.Add(Me.filFind)
    Me.Controls.Add(Me.cmdFTPDownloadOnly)
    Me.Controls.Add(Me.lblCopyRight)
    Me.Controls.Add(Me.cmdGo)
    Me.Controls.Add(Me.cmdFTPDownloadAndImport)
    Me.Controls.Add(Me.lblMsg)
    Me.Controls.Add(Me.cmdClose)
    Me.Controls.Add(Me.MainMenu1)
    Me.Controls.Add(Me._cmdMapping_0)
    Me.Controls.Add(Me.cmdQuit)
    Me.Controls.Add(Me.cmdSaveSettings)
    Me.Controls.Add(Me.cmdDetails)
    Me.Controls.Add(Me.cmdTest)
    Me.Controls.Add(Me.cmdStop)
    Me.Controls.Add(Me.cmdMakePgmNames)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Location = New System.Drawing.Point(15, 57)
    Me.Name = "frmMain"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Text = "Trans Importer 4"
    Me.ToolTip1.SetToolTip(Me, "Tips are available by moving the mouse of the setting.")
    Me._fraTrans_7.ResumeLayout(False)
    Me._fraTrans_7.PerformLayout()
    Me._fraTrans_0.ResumeLayout(False)
    Me._fraTrans_0.PerformLayout()
    Me._fraTrans_4.ResumeLayout(False)
    Me._fraTrans_4.PerformLayout()
    Me.fraPersonal.ResumeLayout(False)
    Me._Frame6_2.ResumeLayout(False)
    Me.fraAccnts.ResumeLayout(False)
    Me.fraNewEntity.ResumeLayout(False)
    Me.fraNewEntity.PerformLayout()
    Me.grpRefundSettings.ResumeLayout(False)
    Me.grpCreditAdvanced.ResumeLayout(False)
    Me.grpCreditAdvanced.PerformLayout()
    CType(Me.nudCreditLookGoodForMins, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nudCreditLookDaysBack, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabCreditMemo.ResumeLayout(False)
    Me.TabPage11.ResumeLayout(False)
    Me.TabPage11.PerformLayout()
    Me.grpDepositAuto.ResumeLayout(False)
    Me.grpDepositAuto.PerformLayout()
    Me.fraBPApply.ResumeLayout(False)
    Me.fraBPApply.PerformLayout()
    Me.fraBPLookUp.ResumeLayout(False)
    Me.fraBPLookUp.PerformLayout()
    Me._Frame6_1.ResumeLayout(False)
    Me._Frame6_1.PerformLayout()
    Me.fraTransIDTypes.ResumeLayout(False)
    Me.fraTransIDTypes.PerformLayout()
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    Me.fraNextNumber.ResumeLayout(False)
    Me.fraNextNumber.PerformLayout()
    Me.grpRPInvoices.ResumeLayout(False)
    Me.grpRPInvoices.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.TabPage1.ResumeLayout(False)
    Me.pnlMappingHorizontalItems.ResumeLayout(False)
    Me.grpHoriozontalItems.ResumeLayout(False)
    Me.grpHoriozontalItems.PerformLayout()
    Me.grpHorizontalItems.ResumeLayout(False)
    Me.grpHorizontalItems.PerformLayout()
    Me.TabPage10.ResumeLayout(False)
    Me.grpMappingTrnsBottom.ResumeLayout(False)
    Me.grpMappingTrnsBottom.PerformLayout()
    Me.TabPage9.ResumeLayout(False)
    Me.pnlMappingEntity.ResumeLayout(False)
    Me.TabControl1.ResumeLayout(False)
    Me.TabPage4.ResumeLayout(False)
    Me.TabPage4.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    CType(Me.nudShippingNameSets, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabPage5.ResumeLayout(False)
    Me.TabPage5.PerformLayout()
    Me.TabPage6.ResumeLayout(False)
    Me.TabPage6.PerformLayout()
    Me.TabPage3.ResumeLayout(False)
    Me.grpEntityCustomerJobFIels.ResumeLayout(False)
    Me.grpEntityCustomerJobFIels.PerformLayout()
    Me.TabPage8.ResumeLayout(False)
    Me._fraMappnig_0.ResumeLayout(False)
    Me._fraMappnig_0.PerformLayout()
    Me.grpPriceLevelCols.ResumeLayout(False)
    Me.grpPriceLevelCols.PerformLayout()
    Me.grpAdvInventoryCols.ResumeLayout(False)
    Me.grpAdvInventoryCols.PerformLayout()
    Me.fraInputLineItemsDesc.ResumeLayout(False)
    Me.fraInputLineItemsDesc.PerformLayout()
    Me.TabPage7.ResumeLayout(False)
    Me.TabPage7.PerformLayout()
    Me.GroupBox7.ResumeLayout(False)
    Me.GroupBox7.PerformLayout()
    Me.pnlMappings.ResumeLayout(False)
    Me.pnlMappings.PerformLayout()
    Me.tabControlMappings.ResumeLayout(False)
    Me.TabMappingExtraItems.ResumeLayout(False)
    Me.pnlMappingExtraItems.ResumeLayout(False)
    Me.pnlMappingExtraItems.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.TabPage2.ResumeLayout(False)
    Me.pnlMappingInternal.ResumeLayout(False)
    Me.pnlMappingInternal.PerformLayout()
    Me.TabMappingAdv.ResumeLayout(False)
    Me.TabMappingAdv.PerformLayout()
    Me.GroupBox8.ResumeLayout(False)
    Me.GroupBox8.PerformLayout()
    Me.GroupBox6.ResumeLayout(False)
    Me.GroupBox6.PerformLayout()
    Me.MainMenu1.ResumeLayout(False)
    Me.MainMenu1.PerformLayout()
    Me.grpEmailNotifications.ResumeLayout(False)
    Me.grpEmailNotifications.PerformLayout()
    CType(Me.nupFolderMonStaleSecs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpInvFromSORunEvery.ResumeLayout(False)
    Me.grpInvFromSORunEvery.PerformLayout()
    Me.grpDiscounts.ResumeLayout(False)
    Me.grpDiscounts.PerformLayout()
    Me.fraSpecialBreaks.ResumeLayout(False)
    Me.fraSpecialBreaks.PerformLayout()
    Me.GroupBox9.ResumeLayout(False)
    Me.GroupBox9.PerformLayout()
    Me._Frame1_1.ResumeLayout(False)
    Me.grpRPOpts.ResumeLayout(False)
    Me.grpRPOpts.PerformLayout()
    Me.fraBillPmt.ResumeLayout(False)
    Me.fraBillPmt.PerformLayout()
    Me.SSTab1.ResumeLayout(False)
    Me.TabGeneral.ResumeLayout(False)
    Me._fraBase_0.ResumeLayout(False)
    Me._fraBase_0.PerformLayout()
    Me.pnlFileStuff.ResumeLayout(False)
    Me.pnlFileStuff.PerformLayout()
    Me._Frame3_1.ResumeLayout(False)
    Me.TabImportTypes.ResumeLayout(False)
    Me.tabCtlImportTypes.ResumeLayout(False)
    Me.tabIransactions.ResumeLayout(False)
    Me._fraBase_1.ResumeLayout(False)
    Me._fraBase_1.PerformLayout()
    Me._fraTrans_1.ResumeLayout(False)
    Me._fraTrans_1.PerformLayout()
    Me._fraTrans_2.ResumeLayout(False)
    Me._fraTrans_2.PerformLayout()
    Me._fraTrans_5.ResumeLayout(False)
    Me._fraTrans_5.PerformLayout()
    Me._fraTrans_6.ResumeLayout(False)
    Me._fraTrans_6.PerformLayout()
    Me.tabImportTypeList.ResumeLayout(False)
    Me.grpLists.ResumeLayout(False)
    Me.fraLists.ResumeLayout(False)
    Me.fraLists.PerformLayout()
    Me.TabMapping.ResumeLayout(False)
    Me.TabMapping.PerformLayout()
    Me._fraBase_2.ResumeLayout(False)
    Me._fraBase_2.PerformLayout()
    Me.fraMappingRows.ResumeLayout(False)
    Me.fraMappingRows.PerformLayout()
    Me.fraMappingCMDs.ResumeLayout(False)
    Me.fraMappingCMDs.PerformLayout()
    Me._fraMappnig_1.ResumeLayout(False)
    Me._fraMappnig_1.PerformLayout()
    Me.TabSettings.ResumeLayout(False)
    Me._fraBase_3.ResumeLayout(False)
    Me.TabControlSettings.ResumeLayout(False)
    Me.TabSettingsByEdition.ResumeLayout(False)
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.grpSettingsGold.ResumeLayout(False)
    Me.grpSettingsGold.PerformLayout()
    Me.TabSettingsSpecial.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me._fraSettings_2.ResumeLayout(False)
    Me._fraSettings_2.PerformLayout()
    Me.tabAlerts.ResumeLayout(False)
    Me.tabPControl.ResumeLayout(False)
    Me.tabPControl.PerformLayout()
    Me.fraInputFileDisposition.ResumeLayout(False)
    Me.fraInputFileDisposition.PerformLayout()
    Me.fraFolderMonitoring.ResumeLayout(False)
    Me.fraFolderMonitoring.PerformLayout()
    Me._Frame3_2.ResumeLayout(False)
    Me.tabpAutomation.ResumeLayout(False)
    Me.Panel3.ResumeLayout(False)
    Me.grpInvoicesFromSOs.ResumeLayout(False)
    Me.grpInvoicesFromSOs.PerformLayout()
    Me.grpInvFromSOContains.ResumeLayout(False)
    Me.grpInvFromSOContains.PerformLayout()
    CType(Me.nudInvFromSOBacksBack, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabMultiTrans.ResumeLayout(False)
    Me._fraBase_8.ResumeLayout(False)
    Me._Frame2_2.ResumeLayout(False)
    Me._Frame2_2.PerformLayout()
    Me._fraBase_8x.ResumeLayout(False)
    Me._fraBase_8x.PerformLayout()
    Me.TabSpecial.ResumeLayout(False)
    Me._fraBase_9.ResumeLayout(False)
    Me._fraBase_9.PerformLayout()
    Me.fraPaymentByCreditMemo.ResumeLayout(False)
    Me.fraSpecialFunctions.ResumeLayout(False)
    Me.fraSpecialFunctions.PerformLayout()
    Me.TabOther.ResumeLayout(False)
    Me._fraBase_11.ResumeLayout(False)
    Me._fraBase_11.PerformLayout()
    Me.grpAccntDefaults.ResumeLayout(False)
    Me.grpAccntDefaults.PerformLayout()
    Me.TabSecure.ResumeLayout(False)
    Me._fraBase_4.ResumeLayout(False)
    Me.fraCreditCards.ResumeLayout(False)
    Me.TabPaymentSettings.ResumeLayout(False)
    Me.GroupBox1.ResumeLayout(False)
    Me.TabInternal.ResumeLayout(False)
    Me._framBase_12.ResumeLayout(False)
    Me._framBase_12.PerformLayout()
    Me.TabInternal2.ResumeLayout(False)
    Me._fraBase_5.ResumeLayout(False)
    CType(Me.mnuViews, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlNavigate.ResumeLayout(False)
    Me.pnlNavigate.PerformLayout()
    CType(Me.FSW, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
#End Region
End Class
