' Declares FractionProcessingKind, nested in an interface, with the values Drop and Round.
Option Explicit On
Option Infer Off
Imports System
Imports System.Data.OleDb

Public Interface IFractionProcessingKind
    Enum FractionProcessingKind
        Drop
        Round
    End Enum
End Interface
