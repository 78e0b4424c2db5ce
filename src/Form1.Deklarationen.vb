' Declares Form1's event-capable controls (a picture box, tooltips, and buttons for clearing
' history and running a self-test) and the language enumeration that the startup form writes into
' Form1.
Imports iso1685_Set_v2.UICom
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_HistorieLoeschen As System.Windows.Forms.Button
    Friend WithEvents btn_Selbsttest As System.Windows.Forms.Button
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip4 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip5 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Stored as a Byte, so Deutsch is 0 and Englisch is 1.
    ''' </summary>
    Public Enum Sprache As Byte
        Deutsch
        Englisch
    End Enum

End Class
