''' <summary>Values that a solver, a graph or a window keeps between its calls and steps.</summary>
Module Globals
    ' transportation (slvTransOut) and aggregate planning (aggSlvTrans): the table sizes kept
    ' across the steps
    Public bx, br, cf, bv As Integer
    Public nrow, ncol, nrow1, ncol1 As Integer
    ' forecasting and materials requirements
    Public fore_start_given As Boolean
    Public mtrx2data As Integer
    ' assembly line balancing: cycle time method, units and times
    Public albcyctimemethod As Integer
    Public albcyctimeunit As Integer
    Public albtasktimeunit As Integer
    Public albunits As Double
    Public albtime As Double
    ' graph scale option and the feasible corner points of the linear programming graph
    Public resultsOptscale As Integer
    Public jalmetec() As pointapiREAL
    Public IOV5_item As Integer
    Public instruction As String
    Public studentname As String
End Module

''' <summary>Imported by the capacity solver; holds nothing of its own.</summary>
Module ErrMsgs
End Module

''' <summary>Imported by the capacity solver; holds nothing of its own.</summary>
Module CDpom5
End Module

Namespace Global.const_pom
    ''' <summary>Imported by the forecasting regression; holds nothing of its own.</summary>
    Module const_pom
    End Module
End Namespace
