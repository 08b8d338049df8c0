<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIconos
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'Requerido por el Diseñador de Windows Forms
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents iglSimple As System.Windows.Forms.ImageList
    Friend WithEvents iglGrande As System.Windows.Forms.ImageList

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIconos))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.iglSimple = New System.Windows.Forms.ImageList(Me.components)
        Me.iglGrande = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "help3dirl.ico")
        Me.ImageList1.Images.SetKeyName(1, "article_new.png")
        Me.ImageList1.Images.SetKeyName(2, "gnome-mime-text-x-script.png")
        Me.ImageList1.Images.SetKeyName(3, "gnome-mime-text-x-c.png")
        Me.ImageList1.Images.SetKeyName(4, "gnome-mime-text-rtftemplate.png")
        Me.ImageList1.Images.SetKeyName(5, "gnome-mime-text-x-java.png")
        Me.ImageList1.Images.SetKeyName(6, "gnome-mime-text-x-modula2.png")
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "gnome-mime-text-x-packagemaker.png")
        Me.ImageList2.Images.SetKeyName(1, "access.png")
        Me.ImageList2.Images.SetKeyName(2, "prezentacija.PNG")
        Me.ImageList2.Images.SetKeyName(3, "db.png")
        Me.ImageList2.Images.SetKeyName(4, "histogram_bw.png")
        Me.ImageList2.Images.SetKeyName(5, "script.png")
        Me.ImageList2.Images.SetKeyName(6, "excel.png")
        Me.ImageList2.Images.SetKeyName(7, "html.png")
        Me.ImageList2.Images.SetKeyName(8, "edshore.png")
        Me.ImageList2.Images.SetKeyName(9, "hs100.png")
        Me.ImageList2.Images.SetKeyName(10, "checkb.png")
        Me.ImageList2.Images.SetKeyName(11, "check-m.png")
        Me.ImageList2.Images.SetKeyName(12, "check-l.png")
        Me.ImageList2.Images.SetKeyName(13, "bab.png")
        Me.ImageList2.Images.SetKeyName(14, "bmpp.png")
        '
        'iglSimple
        '
        Me.iglSimple.ImageStream = CType(resources.GetObject("iglSimple.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iglSimple.TransparentColor = System.Drawing.Color.Transparent
        Me.iglSimple.Images.SetKeyName(0, "bmpp1.png")
        Me.iglSimple.Images.SetKeyName(1, "chessb.png")
        Me.iglSimple.Images.SetKeyName(2, "csv_file.png")
        Me.iglSimple.Images.SetKeyName(3, "doc.png")
        Me.iglSimple.Images.SetKeyName(4, "ghostview.PNG")
        Me.iglSimple.Images.SetKeyName(5, "pdf.PNG")
        Me.iglSimple.Images.SetKeyName(6, "sign-timed.png")
        Me.iglSimple.Images.SetKeyName(7, "sign-pause.PNG")
        Me.iglSimple.Images.SetKeyName(8, "sign-play.PNG")
        Me.iglSimple.Images.SetKeyName(9, "sign-stop.png")
        Me.iglSimple.Images.SetKeyName(10, "kstars.png")
        Me.iglSimple.Images.SetKeyName(11, "kstars01.png")
        Me.iglSimple.Images.SetKeyName(12, "timekpr01.png")
        Me.iglSimple.Images.SetKeyName(13, "clock.png")
        Me.iglSimple.Images.SetKeyName(14, "clock_bw.png")
        Me.iglSimple.Images.SetKeyName(15, "clock_gray.png")
        Me.iglSimple.Images.SetKeyName(16, "clock_yellow.png")
        Me.iglSimple.Images.SetKeyName(17, "clock_add.PNG")
        Me.iglSimple.Images.SetKeyName(18, "clock_remove.PNG")
        Me.iglSimple.Images.SetKeyName(19, "calculator.png")
        Me.iglSimple.Images.SetKeyName(20, "calculator-blue.png")
        Me.iglSimple.Images.SetKeyName(21, "display.png")
        Me.iglSimple.Images.SetKeyName(22, "display01.png")
        Me.iglSimple.Images.SetKeyName(23, "scanner.png")
        Me.iglSimple.Images.SetKeyName(24, "scanner1.PNG")
        Me.iglSimple.Images.SetKeyName(25, "pda.png")
        Me.iglSimple.Images.SetKeyName(26, "terminal.png")
        Me.iglSimple.Images.SetKeyName(27, "voltmeter.PNG")
        Me.iglSimple.Images.SetKeyName(28, "calc.png")
        Me.iglSimple.Images.SetKeyName(29, "lists.PNG")
        Me.iglSimple.Images.SetKeyName(30, "kgoldrunner_book.png")
        Me.iglSimple.Images.SetKeyName(31, "icon.png")
        Me.iglSimple.Images.SetKeyName(32, "kexi.png")
        Me.iglSimple.Images.SetKeyName(33, "chart.png")
        Me.iglSimple.Images.SetKeyName(34, "kchart.png")
        Me.iglSimple.Images.SetKeyName(35, "chart_bar.png")
        Me.iglSimple.Images.SetKeyName(36, "keditbookmarks.png")
        Me.iglSimple.Images.SetKeyName(37, "oxygen-phone-3.png")
        Me.iglSimple.Images.SetKeyName(38, "konversation.png")
        Me.iglSimple.Images.SetKeyName(39, "skype.png")
        Me.iglSimple.Images.SetKeyName(40, "application-x-virtio-xml-template-1-6.png")
        Me.iglSimple.Images.SetKeyName(41, "gv.PNG")
        Me.iglSimple.Images.SetKeyName(42, "binary_executable.png")
        Me.iglSimple.Images.SetKeyName(43, "kilo.png")
        Me.iglSimple.Images.SetKeyName(44, "reformat.gif")
        Me.iglSimple.Images.SetKeyName(45, "move.gif")
        Me.iglSimple.Images.SetKeyName(46, "yast.ico")
        Me.iglSimple.Images.SetKeyName(47, "thunderbird.ico")
        Me.iglSimple.Images.SetKeyName(48, "misc.ico")
        Me.iglSimple.Images.SetKeyName(49, "sat_icon.ico")
        Me.iglSimple.Images.SetKeyName(50, "folder_bookmarks.ico")
        Me.iglSimple.Images.SetKeyName(51, "folder.ico")
        Me.iglSimple.Images.SetKeyName(52, "vidfil1.gif")
        Me.iglSimple.Images.SetKeyName(53, "useracco.gif")
        Me.iglSimple.Images.SetKeyName(54, "upload.gif")
        Me.iglSimple.Images.SetKeyName(55, "turtlema.gif")
        Me.iglSimple.Images.SetKeyName(56, "trashca.gif")
        Me.iglSimple.Images.SetKeyName(57, "tool.gif")
        Me.iglSimple.Images.SetKeyName(58, "teacher.gif")
        Me.iglSimple.Images.SetKeyName(59, "personal.gif")
        Me.iglSimple.Images.SetKeyName(60, "multi.gif")
        Me.iglSimple.Images.SetKeyName(61, "image.gif")
        Me.iglSimple.Images.SetKeyName(62, "html.gif")
        Me.iglSimple.Images.SetKeyName(63, "habitat.gif")
        Me.iglSimple.Images.SetKeyName(64, "generic.gif")
        Me.iglSimple.Images.SetKeyName(65, "galaxy.gif")
        Me.iglSimple.Images.SetKeyName(66, "doc.gif")
        Me.iglSimple.Images.SetKeyName(67, "download.gif")
        Me.iglSimple.Images.SetKeyName(68, "cd.ico")
        Me.iglSimple.Images.SetKeyName(69, "file.ico")
        Me.iglSimple.Images.SetKeyName(70, "docedit.ico")
        Me.iglSimple.Images.SetKeyName(71, "cups.ico")
        '
        'iglGrande
        '
        Me.iglGrande.ImageStream = CType(resources.GetObject("iglGrande.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iglGrande.TransparentColor = System.Drawing.Color.Transparent
        Me.iglGrande.Images.SetKeyName(0, "vidfil1.gif")
        Me.iglGrande.Images.SetKeyName(1, "ghostview.PNG")
        Me.iglGrande.Images.SetKeyName(2, "timekpr01.png")
        '
        'frmIconos
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(633, 440)
        Me.Name = "frmIconos"
        Me.Text = "Iconos..."
        Me.ResumeLayout(False)

    End Sub

End Class
