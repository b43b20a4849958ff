' Shows, hides, enables and disables controls on the main window and the fuse editor window. The
' two enable routines share one convention. Each argument is an integer where 2 means leave that
' control as it is, and any other value is turned into an enabled state with CBool. A caller
' therefore names only the controls it wants changed. The show routines take a Boolean and switch
' groups of pictures together, such as the cable graphic with its status lamp.
Option Explicit On

Module mdlinterfacehandler
    ''' <summary>
    ''' Shows or hides the three cable pictures together. The lamp turns red when they are shown and
    ''' light gray when they are hidden, so the lamp follows the cable's visibility.
    ''' </summary>
    Public Sub show_hide_usbcable(ByVal sh As Boolean)
        frmmain.usbjack.Visible = sh
        frmmain.usbcable.Visible = sh
        frmmain.usbcableext.Visible = sh
        If sh Then
            frmmain.redled.BackColor = Color.Red
        Else
            frmmain.redled.BackColor = Color.LightGray
        End If

    End Sub
    ''' <summary>
    ''' Example: enable_control(cmdwrite_en:=0, cmdread_En:=1) disables the write button and enables
    ''' read. Every other control is left unchanged because it keeps the default 2. Zero gives
    ''' False, and any other value, including -1, gives True.
    ''' </summary>
    Public Sub enable_control(Optional ByVal txtfile_name As Integer = 2, _
                              Optional ByVal cmdbrowse_enable As Integer = 2, _
                              Optional ByVal rdoflash As Integer = 2, _
                              Optional ByVal rdoeeprom As Integer = 2, _
                              Optional ByVal chksck_enable As Integer = 2, _
                              Optional ByVal cmdwrite_en As Integer = 2, _
                              Optional ByVal cmdread_En As Integer = 2, _
                              Optional ByVal cmdverify_en As Integer = 2, _
                              Optional ByVal txthfuse_en As Integer = 2, _
                              Optional ByVal txtlfuse_en As Integer = 2, _
                              Optional ByVal txtefuse_en As Integer = 2, _
                              Optional ByVal cmdwritefuse_en As Integer = 2, _
                              Optional ByVal cmdreadfuse_en As Integer = 2, _
                              Optional ByVal cmdflashbrowser_en As Integer = 2, _
                              Optional ByVal cmderase_chip_en As Integer = 2)
        With frmmain
            If Not txtfile_name = 2 Then .txtfilename.Enabled = CBool(txtfile_name)
            If Not cmdbrowse_enable = 2 Then .cmdbrowse.Enabled = CBool(cmdbrowse_enable)
            If Not rdoflash = 2 Then .rdowrvflash.Enabled = CBool(rdoflash)
            If Not rdoeeprom = 2 Then .rdowrveeprom.Enabled = CBool(rdoeeprom)
            If Not chksck_enable = 2 Then .chksck.Enabled = CBool(chksck_enable)
            If Not cmdwrite_en = 2 Then .cmdwrite.Enabled = CBool(cmdwrite_en)
            ' The read flag also drives the calibration and lock button, so those two are enabled
            ' or disabled together.
            If Not cmdread_En = 2 Then
                .cmdread.Enabled = CBool(cmdread_En)
                .cmdcalibrationndlock.Enabled = CBool(cmdread_En)
            End If
            If Not cmdverify_en = 2 Then .cmdverify.Enabled = CBool(cmdverify_en)
            If Not txthfuse_en = 2 Then .txthfuse.Enabled = CBool(txthfuse_en)
            If Not txtlfuse_en = 2 Then .txtlfuse.Enabled = CBool(txtlfuse_en)
            If Not txtefuse_en = 2 Then .txtefuse.Enabled = CBool(txtefuse_en)

            If Not cmdwritefuse_en = 2 Then .cmdwritefuse.Enabled = CBool(cmdwritefuse_en)
            If Not cmdreadfuse_en = 2 Then .cmdreadfuse.Enabled = CBool(cmdreadfuse_en)
            If Not cmderase_chip_en = 2 Then .cmderasechip.Enabled = CBool(cmderase_chip_en)
        End With
    End Sub
    ''' <summary>
    ''' Uses the same convention as enable_control, where 2 leaves a control as it is, for the fuse
    ''' editor's grid, fuse boxes and buttons.
    ''' </summary>
    Public Sub enable_fuse_control(Optional ByVal fusegrid As Integer = 2, _
                                   Optional ByVal txtefuse As Integer = 2, _
                                   Optional ByVal txthfuse As Integer = 2, _
                                   Optional ByVal txtlfuse As Integer = 2, _
                                   Optional ByVal cmdapply As Integer = 2, _
                                   Optional ByVal cmdok As Integer = 2, _
                                   Optional ByVal cmdfuseinfo As Integer = 2)
        With frmfuseeditor
            If Not fusegrid = 2 Then .fusegrid.Enabled = CBool(fusegrid)
            If Not txtefuse = 2 Then .txtefuse.Enabled = CBool(txtefuse)
            If Not txthfuse = 2 Then .txthfuse.Enabled = CBool(txthfuse)
            If Not txtlfuse = 2 Then .txtlfuse.Enabled = CBool(txtlfuse)
            If Not cmdapply = 2 Then .cmdapply.Enabled = CBool(cmdapply)
            If Not cmdok = 2 Then .cmdok.Enabled = CBool(cmdok)
            If Not cmdfuseinfo = 2 Then .cmdfuseinfo.Enabled = CBool(cmdfuseinfo)
        End With
    End Sub
    ''' <summary>
    ''' Shows or hides the three pictures of the erase animation as one group.
    ''' </summary>
    Sub delete_animation(ByVal appear As Boolean)
        With frmmain
            .delimage.Visible = appear
            .deleteroute.Visible = appear
            .delpipe.Visible = appear
        End With
    End Sub
    Sub show_programpic(ByVal appear As Boolean)
        With frmmain
            .programpic.Visible = appear
        End With

    End Sub
End Module
