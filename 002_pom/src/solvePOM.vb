' Holds only module-level state for the solvePOM module, with no procedures, so other parts of the
' module fill and read these values.
Imports System
Imports System.Math
Partial Module solvePOM

#Region "solvePOM"
    ''' <summary>
    ''' Untyped, so an Object array of 101 by 3 elements, indexed 0 to 100 and 0 to 2.
    ''' </summary>
    Private djob(100, 2)
    '-----------------------
#Region "Solve_POM"
#Region "Dec local variables"
    Private changeSubmodel As Boolean
    Private methodChange As Integer
    Private krmErrorStart As Integer
#End Region '--------------- Local_variables  
#Region " Solve_POM SubRoutine "

#End Region
#End Region
#End Region ' ---------- System variables

#Region "Global_variables"

    Private supply()
    ''' <summary>
    ''' Unsized arrays that need ReDim before any element is used.
    ''' </summary>
    Private jr(), msin()
    Private dd() 'i,j,k
    Private ss() 'k
    Private valueL
    Private valueR

#End Region
#Region "Pat model"

    Private denom As Single


    Dim qlotConstant As Integer = 10
    ''' <summary>
    ''' Holds 100 Single values, indexed 0 to 99.
    ''' </summary>
    Dim lotB(99) As Single
#End Region

End Module
