' Unfinished: only the members Form1 uses; the throughput sensitivity issue completes this window.
Public Class frmAnalyze
    Inherits Form

    Friend txtMin As New TextBox()
    Friend txtMax As New TextBox()
    Friend txtIncrement As New TextBox()
End Class
