''' <summary>
''' Holds no code of its own; SetFrm's Button4 shows it, as RewardOpensForm4 checks.
''' </summary>
Public Class Form4

End Class
