' Declares integer enums for logon types, a single default logon provider and built-in service
' accounts, each member with a fixed value.
Option Strict On
Imports System

#Region "Logon Type/Provider"
Public Enum LogonType As Integer
    Interactive = 2
    Network = 3
    Batch = 4
    Service = 5
    Unlock = 7
    NetworkCleartText = 8
    NewCredentials = 9
End Enum
Public Enum LogonProvider As Integer
    [Default] = 0
End Enum
#End Region

Public Enum BuiltinUser As Integer
    None = 0
    LocalService = 1
    NetworkService = 2
End Enum
