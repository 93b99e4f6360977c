''' <summary>The kind of machine a G-code program is written for.</summary>
Public Enum JobType
    Unknown
    Laser
    Router
    PenKnife
    Plasma
End Enum
