Partial Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_WerkNemer))
        Me.lbl_AchterNaam.Location = New System.Drawing.Point(141, 101)
        Me.lbl_AchterNaam.Name = "lbl_AchterNaam"
        Me.lbl_AchterNaam.Size = New System.Drawing.Size(64, 13)
        Me.lbl_AchterNaam.TabIndex = 3
        Me.lbl_AchterNaam.Text = "Achternaam"
        Me.txt_AchterNaam.Location = New System.Drawing.Point(211, 98)
        Me.txt_AchterNaam.Name = "txt_AchterNaam"
        Me.txt_AchterNaam.Size = New System.Drawing.Size(203, 20)
        Me.txt_AchterNaam.TabIndex = 0
        Me.cmd_Einde.Location = New System.Drawing.Point(806, 149)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 5
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        Me.cmd_Terug.Location = New System.Drawing.Point(806, 178)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 6
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        Me.txt_VoorNaam.Location = New System.Drawing.Point(560, 98)
        Me.txt_VoorNaam.Name = "txt_VoorNaam"
        Me.txt_VoorNaam.Size = New System.Drawing.Size(203, 20)
        Me.txt_VoorNaam.TabIndex = 1
        Me.lbl_VoorNaam.AutoSize = True
        Me.lbl_VoorNaam.Location = New System.Drawing.Point(493, 101)
        Me.lbl_VoorNaam.Name = "lbl_VoorNaam"
        Me.lbl_VoorNaam.Size = New System.Drawing.Size(55, 13)
        Me.lbl_VoorNaam.TabIndex = 7
        Me.lbl_VoorNaam.Text = "Voornaam"
        Me.cmd_WebImport.Location = New System.Drawing.Point(805, 207)
        Me.cmd_WebImport.Name = "cmd_WebImport"
        Me.cmd_WebImport.Size = New System.Drawing.Size(95, 23)
        Me.cmd_WebImport.TabIndex = 7
        Me.cmd_WebImport.Text = "Web-import"
        Me.cmd_WebImport.UseVisualStyleBackColor = True
        Me.cmd_WebImport.Visible = False
        Me.cmd_Cumulatieven.Location = New System.Drawing.Point(805, 236)
        Me.cmd_Cumulatieven.Name = "cmd_Cumulatieven"
        Me.cmd_Cumulatieven.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Cumulatieven.TabIndex = 8
        Me.cmd_Cumulatieven.Text = "Cumulatieven"
        Me.cmd_Cumulatieven.UseVisualStyleBackColor = True
        Me.cmd_TweedeContract.Location = New System.Drawing.Point(805, 265)
        Me.cmd_TweedeContract.Name = "cmd_TweedeContract"
        Me.cmd_TweedeContract.Size = New System.Drawing.Size(95, 23)
        Me.cmd_TweedeContract.TabIndex = 9
        Me.cmd_TweedeContract.Text = "2e contract"
        Me.cmd_TweedeContract.UseVisualStyleBackColor = True
        Me.cmd_VpmMsvExport.Location = New System.Drawing.Point(806, 294)
        Me.cmd_VpmMsvExport.Name = "cmd_VpmMsvExport"
        Me.cmd_VpmMsvExport.Size = New System.Drawing.Size(95, 23)
        Me.cmd_VpmMsvExport.TabIndex = 10
        Me.cmd_VpmMsvExport.Text = "Exp VPm MSV"
        Me.cmd_VpmMsvExport.UseVisualStyleBackColor = True
        Me.cmd_VpmExport.Location = New System.Drawing.Point(806, 323)
        Me.cmd_VpmExport.Name = "cmd_VpmExport"
        Me.cmd_VpmExport.Size = New System.Drawing.Size(95, 23)
        Me.cmd_VpmExport.TabIndex = 11
        Me.cmd_VpmExport.Text = "Exp VPm"
        Me.cmd_VpmExport.UseVisualStyleBackColor = True
        Me.cmd_StamKaart.Location = New System.Drawing.Point(806, 381)
        Me.cmd_StamKaart.Name = "cmd_StamKaart"
        Me.cmd_StamKaart.Size = New System.Drawing.Size(95, 23)
        Me.cmd_StamKaart.TabIndex = 12
        Me.cmd_StamKaart.Text = "Stamkaart"
        Me.cmd_StamKaart.UseVisualStyleBackColor = True
        Me.cmd_MsvPrint.Location = New System.Drawing.Point(806, 410)
        Me.cmd_MsvPrint.Name = "cmd_MsvPrint"
        Me.cmd_MsvPrint.Size = New System.Drawing.Size(95, 23)
        Me.cmd_MsvPrint.TabIndex = 13
        Me.cmd_MsvPrint.Text = "MSV Print"
        Me.cmd_MsvPrint.UseVisualStyleBackColor = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(937, 85)
        Me.Panel1.TabIndex = 24
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(32, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(39, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Label1"
        Me.pcb_Logo.Image = My.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(806, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        Me.cmd_Edm.Location = New System.Drawing.Point(806, 439)
        Me.cmd_Edm.Name = "cmd_Edm"
        Me.cmd_Edm.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Edm.TabIndex = 14
        Me.cmd_Edm.Text = "EDM"
        Me.cmd_Edm.UseVisualStyleBackColor = True
        Me.cms_SubMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WijzigenToolStripMenuItem, Me.VerwijderenToolStripMenuItem, Me.ToevoegenToolStripMenuItem, Me.AnnuleerToolStripMenuItem})
        Me.cms_SubMenu.Name = "cms_SubMenu"
        Me.cms_SubMenu.Size = New System.Drawing.Size(136, 92)
        Me.WijzigenToolStripMenuItem.Name = "WijzigenToolStripMenuItem"
        Me.WijzigenToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.WijzigenToolStripMenuItem.Text = "Wijzigen"
        Me.VerwijderenToolStripMenuItem.Name = "VerwijderenToolStripMenuItem"
        Me.VerwijderenToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.VerwijderenToolStripMenuItem.Text = "Verwijderen"
        Me.ToevoegenToolStripMenuItem.Name = "ToevoegenToolStripMenuItem"
        Me.ToevoegenToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.ToevoegenToolStripMenuItem.Text = "Toevoegen"
        Me.AnnuleerToolStripMenuItem.Name = "AnnuleerToolStripMenuItem"
        Me.AnnuleerToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.AnnuleerToolStripMenuItem.Text = "Annuleer"
        Me.Cmd_Vorige.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Vorige.Image = My.Resources.ArrowLinksBlauw
        Me.Cmd_Vorige.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Cmd_Vorige.Location = New System.Drawing.Point(806, 98)
        Me.Cmd_Vorige.Name = "Cmd_Vorige"
        Me.Cmd_Vorige.Size = New System.Drawing.Size(48, 44)
        Me.Cmd_Vorige.TabIndex = 29
        Me.Cmd_Vorige.UseVisualStyleBackColor = False
        Me.Cmd_Volgende.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Volgende.Image = My.Resources.ArrowRechtsBlauw
        Me.Cmd_Volgende.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_Volgende.Location = New System.Drawing.Point(853, 98)
        Me.Cmd_Volgende.Name = "Cmd_Volgende"
        Me.Cmd_Volgende.Size = New System.Drawing.Size(48, 44)
        Me.Cmd_Volgende.TabIndex = 30
        Me.Cmd_Volgende.UseVisualStyleBackColor = False
        Me.cd1.FileName = "OpenFileDialog1"
        Me.btnLBverklaring.Location = New System.Drawing.Point(805, 352)
        Me.btnLBverklaring.Name = "btnLBverklaring"
        Me.btnLBverklaring.Size = New System.Drawing.Size(95, 23)
        Me.btnLBverklaring.TabIndex = 31
        Me.btnLBverklaring.Text = "LB verklaring"
        Me.btnLBverklaring.UseVisualStyleBackColor = True
        Me.BtnUpdateNorratec.Location = New System.Drawing.Point(806, 468)
        Me.BtnUpdateNorratec.Name = "BtnUpdateNorratec"
        Me.BtnUpdateNorratec.Size = New System.Drawing.Size(95, 23)
        Me.BtnUpdateNorratec.TabIndex = 32
        Me.BtnUpdateNorratec.Text = "Update NORRATEC"
        Me.BtnUpdateNorratec.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(934, 596)
        Me.Controls.Add(Me.BtnUpdateNorratec)
        Me.Controls.Add(Me.btnLBverklaring)
        Me.Controls.Add(Me.Cmd_Volgende)
        Me.Controls.Add(Me.Cmd_Vorige)
        Me.Controls.Add(Me.cmd_Edm)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmd_MsvPrint)
        Me.Controls.Add(Me.cmd_StamKaart)
        Me.Controls.Add(Me.cmd_VpmExport)
        Me.Controls.Add(Me.cmd_VpmMsvExport)
        Me.Controls.Add(Me.cmd_TweedeContract)
        Me.Controls.Add(Me.cmd_Cumulatieven)
        Me.Controls.Add(Me.cmd_WebImport)
        Me.Controls.Add(Me.txt_VoorNaam)
        Me.Controls.Add(Me.lbl_VoorNaam)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.txt_AchterNaam)
        Me.Controls.Add(Me.lbl_AchterNaam)
        Me.Controls.Add(Me.lbl_WerkNemerNummer)
        Me.Controls.Add(Me.tbc_WerkNemer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_WerkNemer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.tbc_WerkNemer.ResumeLayout(False)
        Me.tpg_Algemeen.ResumeLayout(False)
        Me.tpg_Algemeen.PerformLayout()
        Me.tpg_Banken.ResumeLayout(False)
        Me.tpg_Banken.PerformLayout()
        Me.tbc_Banken.ResumeLayout(False)
        Me.tpg_BankenNetto1.ResumeLayout(False)
        Me.tpg_BankenNetto1.PerformLayout()
        Me.tpg_BankenNetto2.ResumeLayout(False)
        Me.tpg_BankenNetto2.PerformLayout()
        Me.tpg_BankenNetto3.ResumeLayout(False)
        Me.tpg_BankenNetto3.PerformLayout()
        Me.tpg_BankenReserve.ResumeLayout(False)
        Me.tpg_BankenReserve.PerformLayout()
        Me.tpg_BankenLevensloop.ResumeLayout(False)
        Me.tpg_BankenLevensloop.PerformLayout()
        Me.tpg_BankenBankSpaar.ResumeLayout(False)
        Me.tpg_BankenBankSpaar.PerformLayout()
        Me.tpg_CAO.ResumeLayout(False)
        Me.tpg_CAO.PerformLayout()
        Me.grpUitzend.ResumeLayout(False)
        Me.grpUitzend.PerformLayout()
        Me.grpDetail.ResumeLayout(False)
        Me.grpDetail.PerformLayout()
        Me.grpColland.ResumeLayout(False)
        Me.grpColland.PerformLayout()
        Me.grpSchoonmaak.ResumeLayout(False)
        Me.grpSchoonmaak.PerformLayout()
        Me.grpBouw.ResumeLayout(False)
        Me.grpBouw.PerformLayout()
        Me.tpg_Sociaal.ResumeLayout(False)
        Me.tpg_Sociaal.PerformLayout()
        Me.grpAWf.ResumeLayout(False)
        Me.grpAWf.PerformLayout()
        Me.tpg_Fiscaal.ResumeLayout(False)
        Me.tbc_Fiscaal.ResumeLayout(False)
        Me.Tpg_FiscaalAlgemeen.ResumeLayout(False)
        Me.Tpg_FiscaalAlgemeen.PerformLayout()
        Me.grb_BijzonderTarief.ResumeLayout(False)
        Me.grb_BijzonderTarief.PerformLayout()
        Me.grb_LoonHeffing.ResumeLayout(False)
        Me.grb_LoonHeffing.PerformLayout()
        Me.tpg_FiscaalBijzonder.ResumeLayout(False)
        Me.tpg_FiscaalBijzonder.PerformLayout()
        Me.grb_VakantieBonnen.ResumeLayout(False)
        Me.tpg_FiscaalVragen.ResumeLayout(False)
        Me.tpg_FiscaalVragen.PerformLayout()
        Me.tpg_Subsidie.ResumeLayout(False)
        Me.tpg_Instelling.ResumeLayout(False)
        Me.tpg_Instelling.PerformLayout()
        Me.GrpWW.ResumeLayout(False)
        Me.GrpWW.PerformLayout()
        Me.tbc_Instelling.ResumeLayout(False)
        Me.tpg_WerknemersVerzekeringen.ResumeLayout(False)
        Me.grb_VerzekeringenToepassen.ResumeLayout(False)
        Me.grb_VerzekeringWnDeel.ResumeLayout(False)
        Me.tpg_PensioenAchtigen.ResumeLayout(False)
        Me.grb_PensioenWNDeel.ResumeLayout(False)
        Me.grb_PensioenWGDeel.ResumeLayout(False)
        Me.tpg_SocialeFondsen.ResumeLayout(False)
        Me.grb_SocialeFondsenWnDeel.ResumeLayout(False)
        Me.grb_SocialeFondsenWgDeel.ResumeLayout(False)
        Me.tpg_Resver.ResumeLayout(False)
        Me.tpg_Resver.PerformLayout()
        Me.grb_ReserveringenOpties.ResumeLayout(False)
        Me.grb_ReserveringenOpties.PerformLayout()
        Me.tpg_Extra.ResumeLayout(False)
        Me.tpg_Extra.PerformLayout()
        Me.grp_VrijVeld.ResumeLayout(False)
        Me.grp_VrijVeld.PerformLayout()
        Me.tpg_LoonED.ResumeLayout(False)
        Me.tpg_LoonED.PerformLayout()
        Me.grpGenPact.ResumeLayout(False)
        Me.pnl_LoonVergoedingen.ResumeLayout(False)
        Me.pnl_LoonVergoedingen.PerformLayout()
        CType(Me.dgv_LoonCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms_SubMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
