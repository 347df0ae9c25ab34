' Declares a single report identifier for leases, numbered 1400.
Option Explicit On

Public Enum Bail
    LieesAuxBaux = 1400
End Enum
