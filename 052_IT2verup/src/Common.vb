' Holds one shared Boolean flag that starts as False.
Option Explicit On

Module Common
    Public runFlag As Boolean = False
End Module
