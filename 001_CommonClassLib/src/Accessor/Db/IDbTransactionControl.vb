' Contract for transaction control: begin, optionally at a given IsolationLevel, commit, roll
' back, and report whether one has begun.
Option Explicit On
Option Infer Off
Imports System.Data
Imports System.Data.OleDb

Namespace Accessor.Db
Public Interface IDbTransactionControl
    Sub Begin()
    Sub Begin(ByVal level As IsolationLevel)
    Sub Commit()
    Sub Rollback()
    Function HaveBegun() As Boolean
End Interface
End Namespace
