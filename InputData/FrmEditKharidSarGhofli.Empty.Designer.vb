Partial Class FrmEditKharidSarGhofli
    Inherits System.Windows.Forms.Form

End Class
