' Declares AudioForm's bOpen button; WithEvents lets Handles clauses bind its events.
Partial Public Class AudioForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public WithEvents bOpen As System.Windows.Forms.Button
#End Region


End Class
