' Keeps the program's shared state in public module fields, from stored preferences and
' option-list text to the working arrays of the solvers and output grids, and provides the helpers
' that fill and use them. get_putINI(1) loads the stored preferences and sets the DrawDeclIOV5
' book flags from booknumber; initialize and setRowColNames read those flags, so the flags must be
' set before those two run for book-specific text to appear. networkRoutines turns a task or
' branch list into the precedence matrix d and the level arrays. lpsolver runs a two-phase simplex
' over aalp, bblp and lleg in the tableau dlp, keeping its place in Static variables so one
' step-mode call can draw output1 and a later call can resume. The remaining routines format
' numbers, size and color DataGridView controls, and route every message box through errors, which
' also sets solution_error for some codes.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.GraphicsUnit
Imports System.Drawing.Drawing2D
Partial Module ABPOMQM5
    Public Const PNULL As Integer = -9876
    Public closingSolutions As Boolean
    Public startPaint As Boolean
    Public output1Height As Integer
    Public ResultsHasBeenOpened As Boolean
    Public taylorxx As Boolean
    ''' <summary>
    ''' Set by LearnCurveCompute to the total time of all units 1 through learn_xlast, including the
    ''' units that fall between table rows when only every stepSize-th unit is tabled.
    ''' </summary>
    Public learnCUm As Single
    Public enterColumn1 As Boolean
    ''' <summary>
    ''' Graph color components read one by one from the Graph Default Values settings, each
    ''' defaulting to 0, and written back under the same section by get_putINI(2).
    ''' </summary>
    Public colorBackGraphR As Integer
    Public colorBackGraphG As Integer
    Public colorBackGraphB As Integer
    Public colorForeGraphR As Integer
    Public colorForeGraphG As Integer
    Public colorForeGraphB As Integer
    Public transRowSelect As Integer
    Public transColSelect As Integer
    Public transDualMin As Object
    Public createHscrolls2Value As Integer
    Public autoResizeOption As Boolean
    Public LicenseText As String
    Public LicenseEdition As Integer
    Public LicenseMyomlab As Boolean
    Public LicenseBookNumber As Integer
    Public bookAuthor As String
    Public Createframerownames2Enabled As Boolean
    Public profname As String
    Public coursename As String
    Public university As String
    Public licenseename As String
    Public universityName As String
    Public usertype As String
    Public usertype2 As String
    Public extname As String
    ''' <summary>
    ''' ssSetGridSizes gives every grid this starting width before it measures the grid's columns
    ''' against it.
    ''' </summary>
    Public resultsWidth As Integer
    Public appPath As String
    Public mName As String
    ''' <summary>
    ''' get_putINI(1) defaults this to the application's base directory when no Data Directory
    ''' setting is stored.
    ''' </summary>
    Public fileLocation As String 'Data directory
    Public currentform As System.Windows.Forms.Form
    Public windowIsOpen(7) As Boolean
    Public doNotActivateWindows(7) As Boolean
    ''' <summary>
    ''' Every GetSetting and SaveSetting call in this module uses this as the application name, so
    ''' stored settings are keyed by the assembly's name; a differently named assembly starts again
    ''' from the defaults.
    ''' </summary>
    Public appExeName As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
    Public appExeNameFull As Object = System.Reflection.Assembly.GetExecutingAssembly().Location
    ''' <summary>
    ''' Each form instance is created when the module is first initialized. getActiveChild and
    ''' getActiveGrid map an MDI child's Name back to these instances, and lpsolver draws its
    ''' step-mode tableau in output1.
    ''' </summary>
    Public dataform As New dataFormV5
    Public output1 As New outputWindow
    Public output2 As New outputWindow
    Public output3 As New outputWindow
    Public output4 As New outputWindow
    Public output5 As New outputWindow
    Public output6 As New outputWindow
    ''' <summary>
    ''' Indices 1 to 4 are used. get_putINI reads and writes each pair under keys built with Str,
    ''' which puts a space before the number, so the first entries are stored as 'LastfileL 1' and
    ''' 'LastfileA 1'.
    ''' </summary>
    Public last4FilesList(4) As String
    Public last4FilesActual(4) As String
    Public readytoload As Boolean
    Public readytoload2 As Boolean
    Public readytoload3 As Boolean
    Public readytoload4 As Boolean
    Public readytoload5 As Boolean
    Public readytoload6 As Boolean

    Public checkprogclose As Boolean
    Public toolbar_show As Integer
    Public tipShow As Integer
    Public statusshow As Integer

    Public tipnumber As Integer
    Public useMenuForm As Boolean
    Public foreIndex As Integer
    Public backIndex As Integer

    Public mmenu() As String 'main menu names
    Public modname As String
    Public submodname As String
    Public myomlabWithText As Boolean
    Public statBar1Caption As String

    Public licensed As Boolean
    Public noZeroOn As Boolean
    Public submenu() As String
    Public extraname() As String
    Public call_create As Boolean
    ''' <summary>
    ''' ssCreate sets this False both before and after rebuilding a grid.
    ''' </summary>
    Public iStartEdit As Boolean
    Public icreate As Boolean
    Public dataHasBeenModified As Boolean
    Public rNameOption As Integer 'Row name option: 1:unnamed, 2: generic name, 3: specific row name(s)
    Public cNameoption As Integer 'Column name option: 1: unnamed, 2: generic name, 3: specific col name(s)
    Public create_option As Integer 'Create Option
    Public genRowName As String
    Public genColName As String
    ''' <summary>
    ''' In VB.NET all three are String. setRowColNames fills gr and gc with short labels or leaves
    ''' them empty for the current module; defTitle comes from the Default title preference, with
    ''' '(untitled)' when none is stored.
    ''' </summary>
    Public gr, gc, defTitle As String 'abbreviation
    ' Menu enable options
    Public enterSave As Boolean
    Public enterSolve As Boolean
    Public openAsSolved As Boolean
    '***** WORD DOCUMENT HEADER *****
    Public printfname As String 'Print file name
    ''' <summary>
    ''' Indices 1 to 7 hold valtf results stored as Integer, so a stored TRUE becomes -1 and any
    ''' other text becomes 0.
    ''' </summary>
    Public prt_options(7) As Integer 'Print options.
    ''' <summary>
    ''' Indices 1 to 4 are read from the Print margins settings with Val, so a missing default of 0
    ''' or non-numeric text both give 0.
    ''' </summary>
    Public prt_margins(4) As Integer 'left, right, top, bottom
    ''' <summary>
    ''' Indices 1 to 7 follow the order of headNames in get_putINI, each defaulting to TRUE when
    ''' nothing is stored.
    ''' </summary>
    Public prt_head(7) As Boolean
    Public originalPrinter As String
    Public prt_table As Integer 'Print table
    Public prt_header_always As Boolean
    Public prt_timing As Boolean 'Print time
    Public prt_bold As Boolean 'Print answers in bold
    Public prt_italic As Boolean 'Print answers in italic
    Public prt_color As Boolean 'Print answers in color
    Public prt_linespacing As Integer
    Public prt_to_printer As Boolean
    Public prt_style As Object
    Public printer_exists As Boolean
    Public openAllWindows As Boolean
    '***** OPTION LISTS *****
    Public signs(3) As String
    Public minmax(2) As String
    Public months(12) As String
    Public costtype(2) As String
    Public timeword(8) As String
    Public qualityword(3) As String
    Public netOption(2) As String
    Public opeoption(2) As String
    Public qua5option(3) As String
    Public staOption(3) As String
    Public staOptionNorm(2) As String
    Public waioption(2) As String
    Public invoption(2) As String
    Public invKoption(2) As String
    Public invOnePdoption(2) As String
    Public decoption(2) As String
    Public baloption(3) As String
    Public mixedtype(3) As String
    Public shortOption(2) As String
    Public projectoption(2) As String
    Public joboption(2) As String
    Public foremethod(11) As String
    Public transmethod(4) As String
    Public albtog1(5) As String
    Public albtogKRM(5) As String
    Public exptog(2) As String
    Public aggtog(7) As String
    Public lottog(6) As String
    Public jobtog(8) As String
    Public jobtog2(2) As String
    Public simtog(4) As String
    Public sqcmethod(8) As String
    Public laymethod(2) As String
    Public lpmethod(2) As String
    Public capmethod(2) As String
    Public jobSummary(8, 5) As Single
    Public jobSequence(8) As String
    '************ DEFAULT VALUES FOR DECISION SPREADSHEET ******************
    Public currentproblemText As String 'used for naming output graph windows (for Word purposes)
    Public cellIsDropDown As Boolean
    ''' <summary>
    ''' errors sets this True for codes 0, 60 and 70; no routine in this module clears it again.
    ''' </summary>
    Public solution_error As Boolean
    Public rows_inserted As Integer
    Public cols_inserted As Integer
    Public addtoprow As Integer 'this is the number of lines to add to the top row of the output table
    Public addcol As Integer 'Add a column for various reasons
    Public zoom1
    Public zoom2
    Public zoom3
    Public zoom4
    Public zoom5
    Public zoom6
    'for transportation algorithm
    Public verify As Boolean
    Public dropWindow As Boolean
    Public showfrmOutputs As Boolean
    Public fullWindow As Boolean
    Public enterGoDown As Boolean
    'for linear programming algorithm
    Public multiple_solutions As Boolean
    Public finish As Boolean
    Public i_iterate As Integer
    Public backtodata As Integer
    ''' <summary>
    ''' lpsolver sets this to 1 in step mode and 0 otherwise; a call made while it is 2 resumes a
    ''' step using the column the user selected.
    ''' </summary>
    Public istep As Integer
    ''' <summary>
    ''' When set, lpsolver draws each iteration in output1 and returns after one step instead of
    ''' iterating to the end.
    ''' </summary>
    Public stepwaspushed As Boolean
    Public firsttimethru As Boolean
    ''' <summary>
    ''' lpsolver checks this at the start of every iteration and, when set, stops with the current
    ''' tableau value in solution_value.
    ''' </summary>
    Public cancel_was_pushed As Boolean
    Public cap1 As String
    Public cap2 As String
    Public cap3 As String
    Public cap4 As String
    Public cap5 As String
    Public cap6 As String
    Public capgraph As String
    Public cap2Des As String
    Public cap3Des As String
    Public cap4Des As String
    Public cap5Des As String
    Public cap6Des As String
    Public capgraphDes As String
    ''' <summary>
    ''' networkRoutines writes its error text here just before passing it to errors.
    ''' </summary>
    Public emes1 As String 'longer error message that might be displayed
    '***** WINDOW STATES SAVED IN THE .INI FILE ****
    Public rsltWindowState 'Window states
    Public rsltTop
    Public rsltLeft
    Public rsltHeight
    Public rsltWidth
    '*****   main program variable ********************************************
    Public nload
    Public startSolving As Boolean 'true when solving
    Public fixedcolheadings As Integer 'to create the heading for the transparency
    Public subrow As Integer 'to create the transparency for bookiv.
    Public minrows
    Public noProblemLoop
    Public testversion As Boolean
    Public numstart As Object
    Public blankit As String 'for deleting a cell
    Public fg As String 'forecast variable

    '*******************************************************************************
    '****************   from here on is module level variables *********************
    '*******************************************************************************
    Public days_per_year As Object 'Default number is business days per year.
    '*******   VARIABLES FOR ASSIGNING COST TO CELL **********
    Public cell_input_type As Integer
    '***** OTHER GENERAL MODULE VARIABLES *****************
    Public wtdmovavg As Integer
    Public bestsofar As Object
    Public unloadinggraph As Boolean

    ' directions
    Public backColorCustom As System.Drawing.Color
    ''' <summary>
    ''' 0, 1 or 2 choose which results-form color routine get_putINI(1) runs: colorDefaultBack,
    ''' colorsToV4 or backColorSelect(True).
    ''' </summary>
    Public backColorType As Integer
    Public backColorSave As System.Drawing.Color
    Public winVersionOld As String
    Public atProgramLoad As Boolean
    Public settingUpProblem As Boolean 'true if setting up on load
    '*********  graph dimension variables *************
    Public filelocdefault As String
    Public fileWasSaved As Boolean
    Public helpMessage As String
    Public msgTitle As String

    Public hscroll1type As Integer
    Public hTransCol As Integer

    Public fileNameInput As String
    'old graph code --- 16-bit version
    Public graph_forecolor As Long
    Public graphFontBold As Boolean
    Public graphFontName As String
    Public graph_backcolor
    '******************* VARIABLES FOR DEFAULT VALUES ON THE PROBLEM ************
    Public nupper As Object
    '************** Traveling salesman problem ************************
    Public iteration As Object
    '*******************************************************************************
    '*************   UNKNOWN *******************************************************
    '*******************************************************************************

    Public aggans(,) As Object
    Public totalcost As Single
    Public gross_demand As Single
    Public net_demand As Single
    Public aggTrans(,) As Object
    Public aTRName() As String 'transshipment row name
    Public aggTRnRowsOut, aggTRnColsOut As Integer 'for the number of rows and columns
    Public totalRegTime, totalOvertime, totalSub, totalHeld As Object
    Public totalInventory, totalRTIdle As Object
    '**********************************************************************************
    '                    from aggregate
    '**********************************************************************************
    Public noRegTimeCapacity As Boolean
    '********************** FROM  ALBERTMODULE ************************
    Public cyctime As Single
    ''' <summary>
    ''' Precedence matrix built by networkRoutines, indexed by task or node number from 0. The
    ''' diagonal is 1; d(x, y) is 2 when y is listed directly before x and 1 when y reaches x
    ''' through others. The reverse entry d(y, x) is -2 or -1 in a directed network and +2 or +1 in
    ''' an undirected one. Zero means no link in either direction.
    ''' </summary>
    Public d(,) As Integer
    Public amult(,) As Single
    Public cityblock(,) As Single
    Public loc_median, loc_minr, loc_xmedian, loc_ymedian As Single
    '***********************************************************************************
    '    FROM JOB SEQUENCING MODULE
    '***********************************************************************************
    '    data variables
    Public showsteps(,) As Object
    Public yseq As Object
    Public forder() As Object
    Public bjob() As Integer
    Public jStart As Object
    Public jStop As Object
    Public jReceived As Object 'Starting time
    Public jPtime As Object 'Processing time
    Public jdue As Object
    Public jOps As Object
    '    computed variables
    Public jSlack As Object 'Slack --- time until due date less time left to do
    Public jSlackO As Object 'Slack per operation left
    Public jOrd As Object 'Order of processsing or number until job is due
    Public jTime As Object 'Time in system = Start - Receive time
    Public jFin As Object 'Finish time
    Public jLate As Object 'Lateness
    Public jShopTime As Object 'Flow time
    Public jCR As Object 'Critical Ratio - compares relative lateness of jobs
    Public jFlow As Object 'flow time trying to do later jobs first
    Public jEarly As Object 'Earliness - time beyond due date
    Public jPickup As Object
    Public job_tm As Single
    Public makespan As Single 'make span for simulation of 2 machines
    Public jobTotTimeM1 As Single
    Public jobTotTimeM2 As Single
    '***********************************************************************************
    '
    '    FROM MARKOV MODULE
    '
    '***********************************************************************************
    Public markfinv(,) As Double
    Public markfa(,) As Double
    Public mcmatrix(,) As Double
    Public mcorder() As Integer
    Public mcb(,) As Double
    Public botrow() As Double
    Public xsolution() As Double
    Public steady() As Double
    Public statetype() As Integer
    Public [class]() As Integer
    Public stor(,) As Double
    Public statetypename() As String
    Public mark_sum_init As Single
    Public tableAllZeroes As Boolean
    Public Normal_mean As Single
    Public normal_stddev As Single
    ''' <summary>
    ''' get_putINI(1) reads the name and size, raising a size below 8 to 8. ssSetGridSizes applies a
    ''' positive table_FontSize to each grid and then writes the grid's own font size back here.
    ''' </summary>
    Public table_fontname As String
    Public table_FontSize As Single
    Public table_fontBold As Boolean
    Public table_fontItalic As Boolean
    Public table_fontUnderline As Boolean
    Public clrtype As Integer
    '*************************************************************************
    'VARIABLES FOR DECISION TABLES AND DECISION TREE
    '*************************************************************************
    Public probssumtozero As Object
    Public expectedvalue As Object
    Public perfect(,) As Object
    Public regret(,) As Object
    Public decmult(,) As Object
    Public expectedcert As Object
    Public HurwiczTable(,) As Object
    Public decProb() As Object
    Public decValue() As Object
    Public decProfit As Object
    Public decExcess As Object
    Public decShort As Object
    Public modelNum As Integer
    Public maxnodenumber As Object
    Public dt(,) As Integer
    Public idectype() As Object
    Public idone() As Object
    Public Value() As Object
    Public decnodetype() As String
    Public dectree_branchused() As Boolean
    Public nodeprob() As Single
    Public frmDecTree_Visible As Boolean
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' MRP variables
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public maxLevel As Integer
    Public xmrptab(,,) As Object
    Public initial() As Object
    Public itable() As Object
    Public lowlevel() As Object
    Public mrprows As Object
    Public nPds As Object
    Public nitems As Object
    Public Const mrpfixedcols As Integer = 6
    Public mrp_RowsPerTable As Object
    Public Const mrp_orRow As Integer = 6
    Public Const mrp_prRow As Integer = 5
    Public mrpCurrentItemEdit As Object
    Public Productivity(,) As Object
    Public prodChanges(,) As Object
    Public prodAggregate As Boolean 'true = ignore setup costs
    ' aggregate variables
    Public projinst As String
    Public rnds() As Object
    Public icats() As Object
    Public ncolsgame, nrowsgame As Object
    Public RowgameMult(,) As Object
    Public ColgameMult(,) As Object
    Public gameValue As Object
    Public gamerowmin() As Object
    Public gamecolmax() As Object
    Public zmaximin As Object
    Public zminimax As Object
    Public game_p As Object
    Public game_q As Object
    Public bestinteger As Object
    ' Finite population queing variables
    Public nc As Object
    ' QUEING THEORY VARIABLES
    Public qnumstart As Integer
    Public qnumend As Integer
    Public qNumServe As Integer
    Public qcost1() As Single
    Public qcost2() As Single
    Public qcost3() As Single
    Public finQx As Single
    Public finQf As Single
    Public finQh As Single
    Public finQj As Single
    Public probq() As Object
    Public cumprobq() As Object
    Public efflam As Object
    Public probblock As Object
    Public probwait As Object
    ' statistics variables
    Public statev As Object
    Public statMedian As Object
    Public statPopStdDev As Object
    Public statPopVar As Object
    Public statSampStdDev As Object
    Public statSampVar As Object
    Public statSort() As Object
    Public statMax As Object
    Public statmin As Object
    Public statRange As Object
    Public statMode As Object
    Public statModeCount As Integer
    Public statModeMaxCount As Integer
    Public statTotfreq As Object
    Public statAlternate(,) As Object
    Public statAltSum As Object
    Public totfreq As Object
    Public statNormMean As Object
    Public statNormSD As Object
    Public statNormZL As Object
    Public statNormZR As Object
    Public statNormValueL As Object
    Public statNormValueR As Object
    Public prob_center As String
    Public prob_left As String
    Public prob_right As String
    '************************************************
    ' UNKNOWN ORIGIN
    '************************************************
    '  primal simplex variables
    Public lleg() As Double
    Public bblp() As Double
    Public aalp(,) As Double
    Public dlp(,) As Double
    ''' <summary>
    ''' Tableau column names: lpsolver copies ycname for real variables (except in PRO), adds slack,
    ''' artfcl and surplus names carrying the row number, and names the right-hand-side column RHS
    ''' when it draws a step.
    ''' </summary>
    Public ycn() As Object
    ''' <summary>
    ''' Type of each tableau column as lpsolver assigns it: 0 real variable, 1 slack, 2 surplus, 3
    ''' artificial of a type 2 row, 4 artificial of a type 3 row. Any value of 3 or more marks an
    ''' artificial, and artificials are never chosen to enter the basis.
    ''' </summary>
    Public ijktype() As Object
    Public rhsusedlp() As Object
    Public xxxx() As Single
    Public xdual() As Single
    ''' <summary>
    ''' 1 while a column is basic, 0 after it leaves, and 2 after a type 4 artificial leaves. The
    ''' pivot step skips every column marked 1.
    ''' </summary>
    Public iambasic() As Object
    ''' <summary>
    ''' During lpsolver's setup this is the next free tableau column; afterwards it is the
    ''' right-hand-side column, so real and added variables occupy columns 1 to var - 1.
    ''' </summary>
    Public var As Integer
    Public sol_unbounded As Integer
    Public sol_notfeasible As Integer
    Public sol_intnotfeasible As Integer
    Public sol_degenerate As Integer
    ''' <summary>
    ''' rowvar and yrn record, for each row, the last column lpsolver added (the surplus on a type 3
    ''' row) and that column's name.
    ''' </summary>
    Public rowvar() As Integer
    Public slacksurp() As Object
    Public ivlist() As Object
    Public irlist() As Object
    Public yrn() As Object
    ''' <summary>
    ''' Objective coefficients shown in the tableau's Cj row: 1 on artificials and 0 elsewhere
    ''' during phase 1, the original objective on real variables and 0 elsewhere in phase 2.
    ''' </summary>
    Public cjs() As Object
    ''' <summary>
    ''' Text snapshots of each iteration's tableau, indexed by iteration, row and grid column.
    ''' lpsolver fills them only for problems of at most 10 rows and 14 variables, and only for the
    ''' first 20 iterations.
    ''' </summary>
    Public ziter_display(,,) As String
    Public grNum As Integer
    Public howard() As pointapiREAL
    Public display1() As Double
    Public display2() As Double
    Public rdisplay1() As Double
    Public rdisplay2() As Double
    Public lpIterationLabel() As String
    Public lp_var_INcrease() As Single
    Public lp_var_DEcrease() As Single
    Public sol_levels() As Object
    ''' <summary>
    ''' varBasic(row) is the tableau column basic in that row; varDual(row) is the row's slack, or
    ''' its surplus on a type 3 row. A fresh lpsolver call resets both to indices 0 to 199, so at
    ''' most 199 constraint rows fit.
    ''' </summary>
    Public varBasic(199) As Integer
    Public varDual(199) As Integer
    ''' <summary>
    ''' lpsolver stores dlp(0, var) here at an optimum, on cancel, after an infeasible phase 1 and
    ''' after each step display. In phase 2 that is minus the objective value after the objective is
    ''' multiplied by mult.
    ''' </summary>
    Public solution_value As Object = 0
    Public qOutput(5, 100) As Single
    '*************************************************
    ' variable set used for MIP (MILP, OETP, GOA), goal programming, and duality
    ' Note that a row index contains both constraint number and variable number
    Public solutiontype() As String
    Public zvalues() As Object
    Public variables(,) As Object
    Public constraintlist() As String
    Public pmax As Integer
    Public real_constraint As Integer
    Public maxiter As Object
    Public transstart As Integer
    Public ntrans As Integer
    Public beCount As Object
    Public beName() As String
    Public betot(,) As Object
    Public bePoint() As Object
    Public beDollars() As Object
    Public besolution_type() As Integer
    Public dem As Object
    Public pinv As Object
    Public unitprice As Object
    Public inv_numrowsout As Object
    Public ainv(,) As Object
    Public dlittle As Object
    Public setupcost As Object
    Public holdcost As Object
    Public shortcost As Object
    Public reorderPoint As Object
    Public xmaxinv As Object
    Public aveinv As Object
    Public qstar As Object
    Public besthg As Object
    Public unit As Object
    Public ginvg As Object
    Public t() As String
    Public totdol As Object
    Public totvol As Object
    Public category() As Integer
    Public inv_quant(,) As Single
    Public xmaxinv2 As Object
    Public binvb As Object
    Public aveinv2 As Object
    Public setupcost2 As Object
    Public holdcost2 As Object
    Public totalcost2 As Object
    '****** for inventory subroutine ************
    Public invZval, invEDDL As Single
    Public invSS, invROP As Single
    Public invSSoutput(,) As Single 'for probability list in determining safety stock. 1st col= prob 2nd = cum prob
    Public invSScount, invSSoptimal, invSSoptimalCost As Single 'number of iterations of probabilities
    '   cumulative probability for optimal safety stock
    '****** for inventory subroutine ************
    Public margCutoff, margLoss, margProf, margOptimal, margZ As Single
    '    VARIABLES FOR LAYOUT MODULE
    Public xlevel() As Object 'ALB level in schedule by node
    Public albxy() As Object
    Public nlevel() As Object
    Public time_in_station() As Object
    Public numsta As Object
    Public minthsta As Object
    Public albsum As Object
    Public yout() As String
    Public timewordx As String
    Public alb_minslack As Object
    Public sqc_n As Long
    Public sqc_c As Object
    Public sqc_ans1 As Double
    Public sqc_ans2 As Double
    Public sqc_ans21 As Double
    Public sqc_ans22 As Double
    Public pbar As Object
    Public sqc_n1 As Long
    Public sqc_n2 As Long
    Public sqc_c1 As Integer
    Public sqc_c2 As Integer
    Public sigma As Object
    Public sqc_z As Object
    Public sqc_aaa As Object
    Public xbot As Object
    Public xtop As Object
    Public xmid As Object
    Public xaql As Object
    Public xltpd As Object
    Public jMean As Object
    Public jRange As Object
    Public jStd As Object
    ' for variables calculated for the sqc ranges method
    Public sqcxBarBar As Object
    Public sqcrBar As Object
    ' FROM PROJECT MANAGEMENT MODULE
    Public distance(,) As Object
    Public numNodes As Object
    Public order(,) As Object
    Public atempnet(,) As Object
    Public branchused() As Integer
    Public routex(,) As Object
    Public routelist() As String
    Public routevalue(,) As Object
    Public netiteration As Object
    Public num_branches As Object
    Public cumflow As Object
    Public distance2(,) As Object
    Public cumcost As Object
    Public projvar As Object
    Public projtime As Object
    Public projtime_nxtinteger As Integer
    Public pnormal As Object
    Public pcrash As Object
    Public leg() As Object
    Public bcpm() As Object
    Public ecosts(,) As Single
    Public lcosts(,) As Single
    Public icoles As Object
    Public icolef As Object
    Public icolls As Object
    Public icollf As Object
    Public icolsl As Object
    Public icolsd As Object
    Public iColVar As Object
    Public icollast As Object
    Public iwillstart As Object
    Public crashanswers(,) As Object
    Public pstart As Object
    Public pend As Object
    Public KrajewskiCosts(,) As Single
    Public minTotalIter As Single
    Public krmCrashProjTime As Single
    Public krmCrash(,) As Single
    Public krmCrashActivities() As String
    Public kReduct As Object
    Public kDuration As Object
    Public kDirect As Object
    Public kCrashCost As Object
    Public kIndirect As Object
    Public kPenalty As Object
    Public kTotal As Object
    Public kStage As Object
    Public kActCrash() As String
    ''' <summary>
    ''' Filled only for a predecessor list: nPrec and nFol count every task before or after a task,
    ''' indirect ones included, and ready(1 to nReady) lists tasks with none before them.
    ''' node_exists marks the node numbers a branch list uses; for a task list it is sized but stays
    ''' False.
    ''' </summary>
    Public nPrec() As Integer
    Public nFol() As Integer
    Public ready() As Integer
    Public nReady As Integer
    Public node_exists() As Boolean
    '*******************************************************************************
    '***************** graph storage ***************************************
    '*******************************************************************************
    Public jdata
    Public jfore
    Public jerr
    Public jabs
    Public jesq
    Public jMape
    Public jdeseason
    Public jratio
    Public jfactor
    Public jsmooth
    Public junadj
    Public jtrnd
    Public wtline As String
    Public se_denom As Object
    '*************************************************************************
    '   variables used for forecasting
    Public jErrDif 'GENERAL USAGE
    Public jSST 'sum of squares total
    Public jSSE 'sum of squares error
    Public jSSR 'sum of squares regression
    Public anovaSST As Double 'sum of squares total
    Public anovaSSE As Double 'sum of squares error
    Public anovaSSR As Double 'sum of squares regression
    Public anova(,) As Double 'anova table for forecasting
    Public anovaF As Object 'used for F model (B1 = B1*
    Public anovaFpercent As Object
    Public iforetype As Object
    Public nrowend As Object
    Public aa As Object
    Public bbf As Object
    Public iaddon As Object
    Public corr As Object
    Public stderr As Object
    Public row_start_errorcomp As Object
    Public bbb(,) As Double
    '*************************************************************************
    Public fore_timedif As Single
    '***************** MULTIPLE REGRESSION VARIABLES    *********************
    Public foreX1(,) As Double
    Public xt(,) As Double
    Public xtx(,) As Double
    Public lose As Single
    Public jxsq As Single
    Public jxy As Single
    Public sfactor() As Single
    ' other regression variables
    Public xnextadj As Single
    Public xdata() As Single
    Public forenext As Single
    Public expoalpha_row As Object
    Public expoalpha_value As Object
    Public expobeta_value As Object
    '*************************************************************************
    '   variables used for forecasting - additive and multiplicative seasonals
    Public foreCtrl(,) As Single
    Public krmDecomp(,,) As Single
    Public nSeasons As Single
    Public nYears As Single
    Public krmFore As Single
    Public krmTrend As Single
    '   variables used for forecasting - error analysis
    Public fore_error(1000) As Single
    Public fore_mad(1000) As Single
    Public fore_square(1000) As Single
    Public fore_stderr(1000) As Single
    Public fore_MAPE(1000) As Single
    '***************************************************************************
    '  Start EOQ variables I would like to convert to single subs
    Public qlot() As Object
    Public cumtab() As Object
    Public s As Object
    Public h As Object
    Public g As Object
    Public xinit As Object
    Public eoq As Object
    Public lead_time As Object
    Public totDem As Object
    Public totmade As Object
    Public xtot As Object
    Public totalhold As Object
    Public setuptotal As Object
    Public totalShort As Object
    Public orderRelease() As Object
    Public orderReceipt() As Object
    Public lot_ipoq As Object
    Public lotwarn As Object
    ''' <summary>
    ''' LearnCurveCompute reads learn_time1, learn_coef and learn_xlast and sets learn_nTableRows to
    ''' the number of table rows it fills.
    ''' </summary>
    Public learn_n1 As Single
    Public learn_t1 As Single
    Public learn_time1 As Single
    Public learn_xlast As Single
    Public learn_tlast As Single
    Public learn_coef As Single
    Public learn_nTableRows As Single
    Public xlast As Object
    Public coef As Object
    ''' <summary>
    ''' LearnCurveCompute fills rows 1 to learn_nTableRows with the unit number (temp0), that unit's
    ''' time (exptemp) and the running total up to it (cumtemp).
    ''' </summary>
    Public exptemp() As Object
    Public temp0() As Object
    Public cumtemp() As Object
    'Bonus lot size
    Public xLotCosts(6, 4) As Object
    '=================================================
    Public rn() As String
    Public ifixproc() As Integer
    Public room() As Integer
    Public proc() As Single
    Public layout_total As Single
    ''' <summary>
    ''' lpsolver sets this to 1, or to -1 when minmaxtog is 2, and multiplies the objective by it so
    ''' a minimization is solved as a maximization.
    ''' </summary>
    Public mult As Object
    Public xmargtrans(,) As Object
    Public xtrans(,) As Object
    Public tr_list(,) As Object
    Public tr_listcount As Integer
    Public trans_cost As Object
    Public triter_ship(,,) As Object
    Public triter_marg(,,) As Object
    Public tr_numiter As Object
    Public ndrow As Object
    Public ndcol As Object
    Public dummyrow As Integer
    Public dummycol As Integer
    Public coltemp As String
    Public routname(20) As String
    Public catg(3) As String
    '***************************************************************************
    'VARIABLES FOR BALANCING ASSEMBLY LINES
    '***************************************************************************
    Public albNumStations(5)
    ''' <summary>
    ''' Tables built by computeNormaldist, where index 4000 + 1000z holds the value for z from -4 to
    ''' 4 in steps of 0.001; for example z = 1.5 is index 5500 and z = -1.5 is index 2500.
    ''' </summary>
    Public NormalHgt2(8000) As Single
    Public NormalCumtab2(8000) As Single
    ''' <summary>
    ''' This initializer reads My.Forms.results, which creates that form's default instance as soon
    ''' as this module is first initialized.
    ''' </summary>
    Public clrBackMenu As System.Drawing.Color = My.Forms.results.MenuStrip1.BackColor
    '  SOLUTIONS color INDEXES
    Public solClranswer As Long = 16711680
    Public solClranswer2 As Long = 16711935
    Public solClranswerbad As Long = RGB(255, 0, 0)
    '-----------------------------------------------------------
    Public Const eMailAddress As String = "support@helpdesk.example"
    Public Const chr13ss As Char = ControlChars.Cr
    ''' <summary>
    ''' Starting value of the smallest ratio in lpsolver's ratio test, so the first qualifying row
    ''' always replaces it.
    ''' </summary>
    Public Const INFINITY As Double = 1.0E+30
    Public Const WHITE As Integer = 16777215
    Public Const RED As Integer = 255
    Public Const BLACK As Integer = 0
    Public Const defAnswers As Integer = 16711680
    Public Const defSecondaryAnswers As Integer = 16711935
    Public Const defBadAnswers As Integer = 255
    ''' <summary>
    ''' frmt_int groups thousands with no decimals (1234.6 shows as 1,235); frmt_dec4 and frmt_prob4
    ''' always show one decimal and up to four, so 2 shows as 2.0 and 0.25 as 0.25.
    ''' </summary>
    Public Const frmt_int As String = "####,0"
    Public Const frmt_dec4 As String = "####,0.0###"
    Public Const frmt_dec6NO0 As String = "####,0.######"
    Public Const frmt_prob4 As String = "0.0###"
    Public Const frmt_f5_2 As String = "####0.##"
    ''' <summary>
    ''' Set by Hgetversion each time it runs.
    ''' </summary>
    Private osInfo As System.OperatingSystem

    Public Structure branch
        Public name As String
        Public endNode As Integer
        Public startNode As Integer
        Public level As Integer
        Public children As Integer
        Public numfinalnode As Integer
        Public parent As Integer
        Public positionInParentSet As Integer
        Public probability As Single
        Public cost As Single
        Public decisionNode As Boolean
        Public Number As Single
        Public xCenter As Single
        Public yCenter As Single
        Public Value As Single
        Public valueComputed As Boolean
        Public sumProb As Single
        Public childUsed As Integer
    End Structure

    Public Structure pointapi
        Public x As Long
        Public Y As Long
    End Structure

    Public Structure pointapiREAL
        Public x As Single
        Public Y As Single
    End Structure

    ''' <summary>
    ''' Disposes the decision-tree form when frmDecTree_Visible is set but the current module is no
    ''' longer DEC submodel 3; the visibility flag itself is left unchanged here.
    ''' </summary>
    Public Sub checkFrmDecTree()
        If frmDecTree_Visible And (DrawDeclIOV5.yext <> "DEC" Or DrawDeclIOV5.submodel <> 3) Then
            My.Forms.frmDecTree.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Stores the decimal count that hFrmt and hFrmtD read, and makes the six toolbar buttons
    ''' behave as one radio group: all are cleared, then only the one matching nDec is checked. A
    ''' value outside 0 to 5 is still stored but leaves every button unchecked.
    ''' </summary>
    Public Sub changeMaxDecimal(nDec As Integer)
        DrawDeclIOV5.maxDecimal = nDec
        My.Forms.results.Dec0TSB.Checked = False
        My.Forms.results.Dec1TSB.Checked = False
        My.Forms.results.Dec2TSB.Checked = False
        My.Forms.results.Dec3TSB.Checked = False
        My.Forms.results.Dec4TSB.Checked = False
        My.Forms.results.Dec5TSB.Checked = False
        Select Case nDec
            Case 0
                My.Forms.results.Dec0TSB.Checked = True
            Case 1
                My.Forms.results.Dec1TSB.Checked = True
            Case 2
                My.Forms.results.Dec2TSB.Checked = True
            Case 3
                My.Forms.results.Dec3TSB.Checked = True
            Case 4
                My.Forms.results.Dec4TSB.Checked = True
            Case 5
                My.Forms.results.Dec5TSB.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds a grid empty with the requested shape. A grid tagged data gets one extra row except
    ''' in the WAI module, and in LIN, MIX, GOA, INT or forecasting submodel 1 a grid on dataform
    ''' gets one extra column.
    ''' </summary>
    Public Sub ssCreate(DGV As DataGridView, nRows As Integer, nCols As Integer)
        iStartEdit = False
        ' Cancels any edit in progress first, so a half-typed value is not committed into rows
        ' that are about to be removed.
        DGV.CancelEdit()
        ' Exceptions from clearing are swallowed, so the row and column counts set below are still
        ' applied even when the clear fails.
        Try
            DGV.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            DGV.Rows.Clear()
            DGV.Columns.Clear()
        Catch ex As Exception
        End Try
        iStartEdit = False
        DGV.RowCount = nRows
        If DGV.Tag = "data" And DrawDeclIOV5.yext <> "WAI" Then
            DGV.RowCount = nRows + 1
        End If
        If (DrawDeclIOV5.yext = "LIN" Or DrawDeclIOV5.yext = "MIX" Or DrawDeclIOV5.yext = "GOA" Or DrawDeclIOV5.yext = "INT" Or (DrawDeclIOV5.yext = "FOR" And DrawDeclIOV5.submodel = 1)) And DGV.Parent.Name = "dataform" Then
            DGV.ColumnCount = nCols + 1
        Else
            DGV.ColumnCount = nCols
        End If
        ' Every grid built here takes the font named by table_fontname at table_FontSize, the
        ' values get_putINI(1) reads at start-up.
        DGV.Font = New Font(table_fontname, table_FontSize, FontStyle.Regular)
        Dim col As Integer
        ' Sorting is disabled on every column because routines address cells by row position, as
        ' networkRoutines does when it moves the cursor to row jTask - 1; a header click that
        ' reordered rows would break that mapping.
        For col = 0 To DGV.ColumnCount - 1
            DGV.Columns(col).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Shows ain in the results form's instruction box, first ending it with a period and then
    ''' adding the rule for set_type. For example 'Enter the demand' with set_type 2 becomes 'Enter
    ''' the demand. Any non-negative value is permissible.' set_type 0 replaces the text entirely;
    ''' -1 or any unlisted type adds nothing after the period.
    ''' </summary>
    Public Sub set_instruction(ain As String, set_type As Integer)
        Dim msg As String = ain
        If Right(msg, 1) <> "." Then
            msg += "."
        End If
        Select Case set_type
            Case 0
                msg = "This cell can not be changed."
            Case 1
                msg += " Any real value is permissible."
            Case 2
                msg += " Any non-negative value is permissible."
            Case 3
                msg += " This is a probability or a percentage so it must be between 0 and 1."
            Case 4
                msg += " This must be an integer."
            Case 5
                msg += " This must be a non negative integer."
            Case 6
                msg += " Almost any character is permissible."
            Case 7
                msg += " Node numbers are integers between 1 and 90"
            Case 8
                msg += " You may enter a '%' sign after the number to indicate percentage. e.g., 20%."
            Case 9
                msg += " This must be a strictly positive value."
            Case 10
                msg += " This must be a strictly positive integer."
            Case 11
                msg += " You MUST use the drop down box."
            Case -2
                msg += " Click on OK or press the Enter key when you are finished."
        End Select
        My.Forms.results.rInstructionv5.Text = msg
    End Sub

    ''' <summary>
    ''' Chooses the generic row and column labels for the current module. The key is the module code
    ''' plus the submodel number, so yext FOR with submodel 2 gives FOR2 (Str adds a leading space
    ''' that Trim removes); PRO always uses PRO0. All four outputs are cleared first, so a key with
    ''' no Case leaves them all empty.
    ''' </summary>
    Public Sub setRowColNames()
        DrawDeclIOV5.yext2 = DrawDeclIOV5.yext
        DrawDeclIOV5.yext2 &= Trim(Str(DrawDeclIOV5.submodel))
        genRowName = ""
        genColName = ""
        gr = ""
        gc = ""
        Dim modelKey As Object = DrawDeclIOV5.yext2
        If DrawDeclIOV5.yext = "PRO" Then
            modelKey = "PRO0"
        End If
        Select Case modelKey
            Case "FAC0"
                genRowName = "Factor"
                genColName = "Option"
            Case "PRD0"
                genRowName = "Inputs/Factor"
                genColName = "Time Period"
                gc = "Period"
                gr = "Input/Factor"
            Case "WOR1"
                genRowName = "Element"
                genColName = "Observation"
                gc = "Obs"
            Case "WOR2"
                genRowName = "Element"
                genColName = "Observation"
                gc = "Obs"
            ' For statistics minmaxtog picks the row label: 1 gives Item, 2 gives Classe with the
            ' short label Class, and anything else gives Outcome.
            Case "STA0", "STA1"
                If DrawDeclIOV5.minmaxtog = 1 Then
                    genRowName = "Item"
                ElseIf DrawDeclIOV5.minmaxtog = 2 Then
                    genRowName = "Classe"
                    gr = "Class"
                Else
                    genRowName = "Outcome"
                End If
            Case "CAP0"
                genRowName = "Period"
            Case "DEC1"
                genRowName = "Option"
                genColName = "Scenario"
                ' If both flags were set, DrawDeclIOV5.Taylor would win because it is tested
                ' first.
                If DrawDeclIOV5.Taylor Then
                    genRowName = "Decision"
                    genColName = "Nature State"
                    gc = "State"
                ElseIf DrawDeclIOV5.Render Then
                    genRowName = "Alternative"
                    genColName = "Nature State"
                    gc = "State"
                End If
            Case "DEC2"
                genRowName = "Branche"
                gr = "Branch"
            Case "BRE3"
                genRowName = "Item"
                gr = "Item"
            Case "DEC4"
                genRowName = "Demand"
            Case "DEC5"
                genRowName = "Criterion"
                genColName = "Option"
            Case "BRE1"
                genRowName = "Cost"
                genColName = "Option"
            Case "BRE3"
                genRowName = "Item"
            Case "FOR1", "FOR4"
                genRowName = "Past Period"
            Case "FOR2"
                genRowName = "Observation"
                genColName = "Independent Variable"
                gc = "X"
            Case "FOR3"
                genRowName = "Independent Variable"
                genColName = "Forecast"
                gr = "X"
            Case "LOC1"
                genRowName = "Factor"
                genColName = "Location"
            Case "LOC2", "LOC3"
                genRowName = "Location"
            Case "LOC4"
                genColName = "Location"
            Case "TRA0"
                genRowName = "Source"
                If DrawDeclIOV5.Render Then
                    genRowName = "Origin"
                End If
                genColName = "Destination"
            Case "BAL0"
                genRowName = "Task"
                If DrawDeclIOV5.Krajewski Then
                    genRowName = "Work Element"
                End If
            Case "LAY0"
                genRowName = "Department"
                genColName = "Room"
                If DrawDeclIOV5.booknumber = 5 Then
                    genColName = "Location"
                End If
                gr = "Dept"
            Case "REL1", "REL2", "REL3"
                genRowName = "Parallel system"
                genColName = "Serie"
            Case "AGG0", "AGG1", "AGG2"
                genRowName = "Period"
            Case "INV5"
                genRowName = "Price Range"
                gr = "Range"
            Case "INV8"
                genRowName = "Probabilitie"
                gr = "Range"
            Case "INV6"
                genRowName = "Item"
            Case "INV10"
                genRowName = "Demand"
            Case "MAT0"
                If Not DrawDeclIOV5.Krajewski Then
                    genRowName = "BOM line"
                    genColName = "Period"
                Else
                    genRowName = "Product"
                    genColName = "Period"
                End If
            Case "LOT0"
                genRowName = "Period"
            Case "JOB0"
                genRowName = "Job"
            Case "LIN0", "INT0", "MIX0"
                genRowName = "Constraint"
                gc = "X"
                genColName = "Variable"
            Case "GOA0"
                genRowName = "Goals or Constraint"
                gr = "Goal/Cnstrnt"
                gc = "X"
                genColName = "Variable"
            Case "PRO0"
                genRowName = "Activitie"
                gr = "Activity"
            Case "ASS0"
                genRowName = "Job"
                genColName = "Machine"
            Case "QUA5", "QUA4", "QUA6"
                genRowName = "Sample"
            Case "SIM0"
                genRowName = "Categorie"
                genColName = "Trial"
                gr = "Category"
                gc = "Trial"
            Case "GAM0", "GAM1"
                genRowName = "Row strategie"
                genColName = "Column strategie"
                gr = "Row strat"
                gc = "Col strat"
            Case "NET1", "NET2", "NET3"
                genRowName = "Branche"
                gr = "Branch"
            Case "MAR0"
                genRowName = "State"
        End Select
    End Sub

    ''' <summary>
    ''' Fills the option-list arrays with their display text. Defaults are written first and the
    ''' book flags Krajewski, Render and Taylor then overwrite some entries, so those flags must
    ''' already be set, as get_putINI(1) does from booknumber.
    ''' </summary>
    Public Sub initialize()
        ' Any error is reported once as code 20 and Resume Next continues with the following
        ' assignment, so one failure does not leave the later lists empty.
        On Error GoTo ErrorHandler
        months(1) = "January"
        months(2) = "February"
        months(3) = "March"
        months(4) = "April"
        months(5) = "May"
        months(6) = "June"
        months(7) = "July"
        months(8) = "August"
        months(9) = "September"
        months(10) = "October"
        months(11) = "November"
        months(12) = "December"
        sqcmethod(1) = "4 sigma (99.9937%)"
        sqcmethod(2) = "3 sigma (99.73%)"
        sqcmethod(3) = "2 sigma (95.45%)"
        sqcmethod(4) = "1 sigma (68.27%)"
        sqcmethod(5) = "99% (2.58 sigma)"
        sqcmethod(6) = "98% (2.33 sigma)"
        sqcmethod(7) = "95% (1.96 sigma)"
        sqcmethod(8) = "90% (1.65 sigma)"
        signs(1) = "<="
        signs(2) = "="
        signs(3) = ">="
        costtype(1) = "Fixed"
        costtype(2) = "Variable"
        mixedtype(1) = "Integer"
        mixedtype(2) = "Real"
        mixedtype(3) = " O/1"
        timeword(1) = "Seconds"
        timeword(2) = "Minutes"
        timeword(3) = "Hours"
        timeword(4) = "Days"
        timeword(5) = "Weeks"
        timeword(6) = "Months"
        timeword(7) = "Quarters"
        timeword(8) = "Years"
        qualityword(1) = ".01"
        qualityword(2) = ".05"
        qualityword(3) = ".10"
        minmax(1) = "Maximize"
        minmax(2) = "Minimize"
        capmethod(1) = "Net Present Value"
        capmethod(2) = "Internal Rate of Return"
        foremethod(1) = "Naive Method"
        foremethod(2) = "Moving Averages"
        foremethod(3) = "Weighted Moving Average"
        foremethod(4) = "Exponential Smoothing"
        foremethod(5) = "Exponential Smoothing with Trend"
        If DrawDeclIOV5.Krajewski Then
            foremethod(5) = "Trend-Adjusted Exponential Smoothing"
        End If
        foremethod(6) = "Trend Projection (Regress over Time)"
        If DrawDeclIOV5.Krajewski Then
            foremethod(6) = "Trend Projection Using Regression"
        End If
        ' Later tests override earlier ones, so for foremethod(6) the Taylor text would win over
        ' Render, and Render over Krajewski.
        If DrawDeclIOV5.Render Then
            foremethod(6) = "Trend Projection (Regress over time)"
        End If
        If DrawDeclIOV5.Taylor Then
            foremethod(6) = "Linear Trend Line Model"
        End If
        foremethod(7) = "Simple Linear Regression/Least Squares"
        foremethod(8) = "Mult. Seasonal Method/Determine seasonal indexes"
        foremethod(9) = "Multiplicative Decomposition (seasonal)"
        If DrawDeclIOV5.Krajewski Then
            foremethod(9) = "Additive Seasonal Method"
        End If
        foremethod(10) = "Additive Decomposition (seasonal)"
        If DrawDeclIOV5.Krajewski Then
            foremethod(10) = "Judgment Forecast"
        End If
        foremethod(11) = "User defined (error analysis)"
        transmethod(1) = "Any starting method"
        transmethod(2) = "Northwest Corner Method"
        transmethod(4) = "Vogel's Approximation Method"
        transmethod(3) = "Minimum Cost Method"
        If DrawDeclIOV5.Render Then
            transmethod(3) = "Intuitive Lowest-Cost Method"
        End If
        laymethod(1) = "Pairwise comparison"
        If DrawDeclIOV5.Krajewski Then
            laymethod(1) = "Pairwise comparison"
        End If
        laymethod(2) = "Explicit enumeration"
        lpmethod(1) = "Graphical"
        lpmethod(2) = "Algebraic (Simplex)"
        albtog1(1) = "Longest operation time"
        albtog1(2) = "Most following tasks"
        albtog1(3) = "Ranked positional weight"
        albtog1(4) = "Shortest operation time"
        albtog1(5) = "Fewest following tasks"
        albtogKRM(1) = "Longest work element"
        albtogKRM(2) = "Most followers"
        albtogKRM(3) = "xxx"
        albtogKRM(4) = "Shortest work element"
        albtogKRM(5) = "Fewest followers"
        exptog(1) = "Display times given a learning coefficient"
        exptog(2) = "Find learning coefficient given 2 times"
        aggtog(1) = "Smooth production (Average GROSS demand)"
        aggtog(2) = "Smooth production (Average NET demand)"
        aggtog(3) = "Chase CURRENT demand (let workforce vary)"
        aggtog(4) = "Chase PREVIOUS demand (let workforce vary)"
        aggtog(5) = "Constant Reg time, then OT and sub"
        aggtog(6) = "User defined"
        aggtog(7) = "Transportation"
        lottog(1) = "Wagner - Whitin"
        lottog(2) = "Lot for lot"
        lottog(3) = "Economic Order Quantity"
        lottog(4) = "Period Order Quantity"
        lottog(5) = "Part Period Balancing"
        lottog(6) = "User defined"
        ' jobtog is the only list that uses index 0.
        jobtog(0) = "Johnson"
        jobtog(1) = "SPT      - Shortest Processing Time "
        jobtog(2) = "FCFS     - First Come First Serve"
        jobtog(3) = "Slack    - Due date minus processing time"
        jobtog(4) = "Slack/op - Due-process divided by # oper"
        jobtog(5) = "EDD      - Earliest Due Date"
        If DrawDeclIOV5.Taylor Then
            jobtog(5) = "DDATE    - Earliest Due Date"
        End If
        jobtog(6) = "Moore    - Minimize the number of late jobs"
        jobtog(7) = "LPT      - Longest processing time"
        jobtog(8) = "Crit rat - (due date-today)/processing time"
        jobtog2(1) = "Johnson's Method"
        jobtog2(2) = "FCFS - First Come First Serve"
        ' With DrawDeclIOV5.Krajewski the first five rules are renumbered: FCFS moves to 1, SPT to
        ' 2, EDD to 3, slack per remaining operation stays at 4 and CR takes 5, so the same index
        ' names a different rule than in the default list.
        If DrawDeclIOV5.Krajewski Then
            jobtog(2) = "SPT  - Shortest Processing Time "
            jobtog(1) = "FCFS - First Come First Serve"
            jobtog(4) = "S/RO = Slack/Number of Remaining Operations"""
            jobtog(3) = "EDD  - Earliest Due Date"
            jobtog(5) = "CR   = Time to due date/Shop time remaining"
        End If
        simtog(1) = "Computer generated"
        simtog(2) = "Use ROW in table"
        simtog(3) = "Use COLUMN in table"
        simtog(4) = "User enters random numbers"
        baloption(3) = "Hours"
        baloption(2) = "Minutes"
        baloption(1) = "Seconds"
        netOption(1) = "Undirected"
        netOption(2) = "Directed"
        shortOption(1) = "Backordered"
        shortOption(2) = "Lost sales"
        projectoption(1) = "Immediate predecessor list"
        projectoption(2) = "Start/end node numbers"
        opeoption(1) = "Symmetric"
        opeoption(2) = "Not Symmetric"
        qua5option(1) = "Mean, range"
        qua5option(2) = "Raw data"
        qua5option(3) = "Mean, pop std dev"
        waioption(1) = "No costs"
        waioption(2) = "Use Costs"
        invoption(1) = "No reorder point"
        invoption(2) = "Compute reorder point"
        invKoption(1) = "Known"
        invKoption(2) = "To be computed"
        invOnePdoption(1) = "Revenue and cost per unit"
        invOnePdoption(2) = "Marginal loss and marginal profit"
        decoption(1) = "Profits (maximize)"
        decoption(2) = "Costs (minimize)"
        joboption(1) = "1 Machine Sequencing (Priority Rules)"
        joboption(2) = "2 Machines Sequencing (Johnson's Method, FCFS)"
        If DrawDeclIOV5.booknumber = 5 Then
            joboption(1) = "One Workstation (priority rules)"
            joboption(2) = "Two Workstations (Johnson''s rule)"
        End If
        staOption(1) = "Raw (individual) Data"
        staOption(2) = "Grouped Data (frequencies)"
        staOption(3) = "Probability distribution"
        staOptionNorm(1) = "Compute cutoffs given probability"
        staOptionNorm(2) = "Compute probability given cutoffs"
        ' Called last, after every list is filled.
        nameModules32()
        Exit Sub
ErrorHandler:
        errors(20, "Initialize")
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows one message box and returns the button pressed. A non-negative ecode picks a canned
    ''' message, title and style for the listed codes; a negative ecode, as networkRoutines passes,
    ''' or an unlisted code shows emesx1 itself with the default style 48, an exclamation icon with
    ''' OK only. The caption always ends with ': ' and emesx1.
    ''' </summary>
    Public Function errors(ecode As Integer, emesx1 As String) As Integer
        Dim msg As String = emesx1
        Dim answer As Integer
        Dim contactText As String
        Dim style As Integer = 48
        ' Str puts a space before a non-negative code, so code 20 in module LIN gives 'Data Error
        ' (LIN 20)' while -12 in NET gives 'Data Error (NET-12)'.
        Dim title As String = "Data Error (" & DrawDeclIOV5.yext & Str(ecode) & ")"
        contactText = vbCr & "It is possible that this error has been fixed already. Please go to the download site from which you installed this program and see if a more recent version is available."
        contactText &= vbCr & vbCr & "If upgrading does not work then if you can I would appreciate it if you would send me an e-mail message describing the problem and attaching any relevant data file to the e-mail message. I am very sorry for the inconvenience, but your feedback will help future users."
        contactText &= vbCr & vbCr & "support@helpdesk.example"
        If ecode >= 0 Then
            Select Case ecode
                Case 0
                    msg = "This is a fail-safe error message. The error is not your fault. For now though we will resume the program at module level. If you are on the results screen then click on the 'Edit Data' button."
                    msg = msg & vbCr & contactText
                    solution_error = True
                ' Codes 1 and 2 show an empty message whose caption still carries the title and
                ' emesx1.
                Case 1, 2
                    msg = ""
                Case 3
                    msg = "GRAPH PROBLEM:This is one of our fail-safe error messages. The error is not your fault and should not have occurred. The program should continue after this message - skipping the graph."
                    msg = msg & vbCr & contactText
                Case 4
                    msg = "Sorry, this is not available yet"
                ' Style 35 is Yes/No/Cancel with a question icon, so the caller can act on the
                ' returned answer; 37 is Retry/Cancel with a question icon and 32 a question icon
                ' with OK only.
                Case 6
                    msg = "Data has been modified. Save file?"
                    title = "WARNING"
                    style = 35
                Case 8
                    msg = "Problem with printer"
                    title = "WARNING"
                    style = 37
                Case 9
                    msg = "Problem with file - check name, drive doors"
                    title = "WARNING"
                    style = 37
                Case 10
                    msg = "Problem writing to a file - is file write protected in any way?"
                    title = "WARNING"
                    style = 37
                Case 19
                    msg = "Problem with file. The extension, " & emesx1 & " does not match any of the module names (e.g., 'LIN','FOR'). We will try to continue anyway."
                    msg &= vbCr & "It could be that you are trying to load a POM file when the program is set for QM or vice-versa. Go to the bottom of the Modules menu or the Module Tree to set the types of modules displayed."
                    title = "WARNING"
                    style = 32
                Case 20, 21, 22, 23, 24, 25, 26, 27, 28
                    msg = "An error has occurred that is not your fault. We will try to continue."
                    style = 32
                Case 29
                    msg = "An error has occurred that is not your fault. We will try to continue but I would appreciate it if you would contact me (support@helpdesk.example) and inform me that " & title & " has occurred in the routine " & UCase(emesx1) & " prior to closing the program"
                    style = 32
                Case 30
                    title = "Problem inside routine"
                    msg = "An error has occurred inside the routine that checks the data. This is not your fault. We will try to continue but I would appreciate it if you would contact me (support@helpdesk.example) and inform me about this message. Please save the data and attach the data file with your message."
                    style = 32
                Case 40
                    title = "Problem with menu selection"
                    msg = "An error has occurred that is not your fault. We will try to continue but I would appreciate it if you would contact me (support@helpdesk.example) and inform me that an error occurred when you tried to ..."
                    style = 32
                Case 50
                    title = "Column selection"
                    msg = "Please select no more than one column"
                    style = 32
                Case 60
                    title = "Finite population waiting line data problem"
                    msg = "P0 is too small to be calculated. You should either add another server or reduce the population size or reduce the arrival rate or increase the service rate in order to get the system to function."
                    style = 32
                    solution_error = True
                Case 70
                    title = "Network structure problem"
                    msg = "One or more of the numbers is too high. Nodes should be between 1 and 99"
                    style = 32
                    solution_error = True
                ' Code 100 changes only the title and style; the message stays emesx1.
                Case 100
                    title = "Possible error copying from MyLab"
                    style = 32
            End Select
        End If
        ' MsgBox returns the pressed button as a number, which the caller receives unchanged.
        answer = MsgBox(msg, style, title & ": " & emesx1)
        Return answer
    End Function

    ''' <summary>
    ''' The DataGridView indexer takes the column first, so row and col are swapped into x(col,
    ''' row); the color goes on that single cell's own style.
    ''' </summary>
    Public Sub ssRowCellBackColor(x As DataGridView, row As Integer, col As Integer, colorx As Color)
        x(col, row).Style.BackColor = colorx
    End Sub

    ''' <summary>
    ''' Takes and returns Single; with Option Strict Off, Double or Object arguments are narrowed to
    ''' Single first, which is what happens in lpsolver's tolerance tests.
    ''' </summary>
    Public Function abs(x As Single) As Single
        Dim result As Single = Math.Abs(x)
        Return result
    End Function

    ''' <summary>
    ''' Builds the text of row i of DrawDeclIOV5.a. Columns 1 to ncols - 2 hold variable
    ''' coefficients; on a constraint row, column ncols - 1 holds a sign code 1 to 3 shown through
    ''' signs() and column ncols the right-hand side. Row 0 is the objective, prefixed Max or Min by
    ''' minmaxtog and without those last two columns. A negative i returns Nothing.
    ''' </summary>
    Public Function lp_makeEquation(i As Object) As String
        Dim coefText, oneText As String
        Dim equation As Object
        Dim term As String = ""
        coefText = ""
        oneText = ""
        Dim col, textLen, lastCol, equationLen, termLen As Object
        Dim result As String
        If i < 0 Then
        Else
            If i = 0 Then
                If DrawDeclIOV5.minmaxtog = 1 Then
                    equation = "Max "
                Else
                    equation = "Min "
                End If
            Else
                equation = ""
            End If
            lastCol = DrawDeclIOV5.ncols
            If i = 0 Then
                lastCol = DrawDeclIOV5.ncols - 2
            End If
            ' For example, with ncols 4, names x1 and x2 and row values 2, -1, 1, 10 the text is '
            ' 2x1 - x2 <= 10': Str gives ' 2', the -1 drops its digit, sign code 1 is '<=', and
            ' Str gives ' 10'.
            For col = 1 To lastCol
                equationLen = Len(equation)
                ' This branch handles coefficient columns: every column of row 0, or columns up to
                ' ncols - 2 of a constraint row.
                If col <= lastCol - 2 Or i = 0 Then
                    If DrawDeclIOV5.a(i, col) <> 0 Then
                        ' After the first nonzero term, term or coefText stays non-empty, so later
                        ' terms are joined with '+ '; a zero coefficient resets term to empty and
                        ' adds nothing to the equation.
                        If coefText <> "" Or term <> "" Or oneText <> "" Then
                            term = "+ "
                            If Right(equation, 1) = ":" Then
                                term = "  "
                            End If
                        End If
                        ' A coefficient of -1 becomes '- ' with no digit; other negatives become
                        ' '-' followed by Str of the absolute value, which already starts with a
                        ' space, giving '- 3x2 ' for -3.
                        If DrawDeclIOV5.a(i, col) < 0 Then
                            If DrawDeclIOV5.a(i, col) <> -1 Then
                                term = "-"
                                If Right(equation, 1) = ":" Then
                                    term = " -"
                                End If
                            Else
                                term = "- "
                            End If
                        End If
                        If abs(DrawDeclIOV5.a(i, col)) <> 1 Then
                            coefText = Str(abs(DrawDeclIOV5.a(i, col)))
                            textLen = Len(coefText) - 1
                            coefText = Right(coefText, textLen)
                            coefText = Str(abs(DrawDeclIOV5.a(i, col)))
                        ElseIf DrawDeclIOV5.a(i, col) = -1 Then
                            coefText = ""
                            oneText = "1"
                        ElseIf DrawDeclIOV5.a(i, col) = 1 Then
                            If equation = "" Or equation = "Max " Or equation = "Min " Or term = "+ " Then
                                coefText = ""
                            Else
                                coefText = "+ "
                            End If
                            oneText = "1"
                        End If
                        term = term & coefText & Trim(DrawDeclIOV5.ycname(col)) & " "
                    Else
                        term = ""
                    End If
                ElseIf col = lastCol - 1 And i <> 0 Then
                    ' Only sign codes 1 to 3 produce a sign; Right with length 3 returns the whole
                    ' of a shorter string such as '<=' or '='.
                    If DrawDeclIOV5.a(i, col) >= 1 And DrawDeclIOV5.a(i, col) <= 3 Then
                        term = Right(signs(CInt(DrawDeclIOV5.a(i, col))), 3)
                    End If
                ElseIf col = lastCol And i <> 0 Then
                    ' Str gives a leading space for a non-negative value, which separates the
                    ' right-hand side from the sign before it.
                    term = Str(DrawDeclIOV5.a(i, col))
                End If
                termLen = Len(term)
                equation = equation + term
            Next
            result = equation
        End If
        Return result
    End Function

    ''' <summary>
    ''' Beeps only when usertype, compared without case, is student.
    ''' </summary>
    Public Sub beepit()
        If LCase(usertype) = "student" Then
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Checks a task or branch list, builds the precedence matrix d with all indirect links, then
    ''' assigns every node a level. AON_or_AOA 0 reads each task's predecessors by name from f(task,
    ''' 1 to 7); 1 and 2 read start and end node numbers from columns 1 and 2 of a, and 2 also
    ''' requires every used node to reach every other. On the first problem it sets emes1, moves the
    ''' data grid's cursor where it can, reports through errors and returns with errorfound True.
    ''' </summary>
    Public Sub networkRoutines(AON_or_AOA As Integer, directed As Integer, ntasks As Integer, ByRef errorfound As Boolean)
        Dim iTask As Integer, maxIndex As Integer
        errorfound = False
        Dim node, answer, errCode, kTask, pass, iRow, unresolved, jTask, node2, nDash, iNode, levelPass, maxNodeNum, level, fromNode, toNode, viaNode, nodeCount, fwdVal, backVal As Integer
        Dim predName, dashes As String
        Select Case AON_or_AOA
            Case 0
                ' A task list is always treated as directed; -1 is VB's True for this Integer
                ' flag.
                directed = -1
                ReDim nPrec(ntasks)
                ReDim nFol(ntasks)
                ReDim d(ntasks, ntasks)
                ReDim ready(ntasks)
                ReDim node_exists(ntasks)
                maxIndex = ntasks
                ' Each task is marked as reaching itself; the cycle test below relies on this
                ' diagonal to catch a task named as its own predecessor.
                For iTask = 1 To ntasks
                    d(iTask, iTask) = 1
                Next
                ' Task names must be unique after trimming. This comparison keeps case, while the
                ' predecessor lookup below ignores it. The cursor moves to grid row jTask - 1
                ' because grid rows start at 0 and tasks at 1.
                For iTask = 1 To ntasks - 1
                    For jTask = iTask + 1 To ntasks
                        If Trim(DrawDeclIOV5.yrname(iTask)) = Trim(DrawDeclIOV5.yrname(jTask)) Then
                            emes1 = "Two branches have the same name - " & Trim(DrawDeclIOV5.yrname(iTask)) & ". See rows" & DrawDeclIOV5.yrname(iTask) & " and" & DrawDeclIOV5.yrname(jTask) & "."
                            dataform.Problem.CurrentCell = dataform.Problem(0, jTask - 1)
                            errCode = 10
                            GoTo ReportError
                        End If
                    Next
                Next
                For iTask = 1 To ntasks
                    nPrec(iTask) = 0
                    For jTask = 1 To 7
                        predName = Trim(DrawDeclIOV5.f(iTask, jTask))
                        If predName <> "" Then
                            ' A predecessor cell holding one to eight dashes is a placeholder and
                            ' is skipped.
                            For nDash = 1 To 8
                                dashes = New String("-"c, nDash)
                                If predName = dashes Then
                                    GoTo NextPred
                                End If
                            Next
                            For kTask = 1 To ntasks
                                If LCase(predName) = LCase(Trim(DrawDeclIOV5.yrname(kTask))) Then
                                    ' d(kTask, iTask) >= 1 means iTask already comes before kTask,
                                    ' or they are the same task through the diagonal, so making
                                    ' kTask a predecessor of iTask would close a loop.
                                    If d(kTask, iTask) >= 1 Then
                                        If kTask <> iTask Then
                                            GoTo Cyclic
                                        End If
                                        GoTo OwnPredecessor
                                    End If
                                    ' Direct link: 2 in the task's row, and -2 back in the
                                    ' predecessor's row for a directed network or +2 for an
                                    ' undirected one. Halving with CInt gives the 1 and -1 (or +1)
                                    ' used for indirect links.
                                    fwdVal = 2
                                    backVal = 0 - fwdVal
                                    If Not directed Then
                                        backVal = fwdVal
                                    End If
                                    ' A negative d(iTask, kTask) says kTask was already recorded
                                    ' as coming after iTask, which the new link would contradict.
                                    If d(iTask, kTask) < 0 And directed Then
                                        emes1 = "There is a problem with the network."
                                        emes1 += " You have a cycle in it and this is not permitted"
                                        emes1 = emes1 & vbCr & "Examine " & DrawDeclIOV5.yrname(iTask) & " and " & DrawDeclIOV5.yrname(kTask)
                                        errCode = 22
                                        GoTo ReportError
                                    End If
                                    d(iTask, kTask) = fwdVal
                                    d(kTask, iTask) = backVal
                                    ' Keeps d transitive: every node after iTask (d(node, iTask)
                                    ' >= 1, iTask included) now has kTask before it, and every
                                    ' node before kTask (kTask included) now comes before iTask.
                                    ' Nonzero entries are never overwritten, so direct links keep
                                    ' their 2. Example: with A before B stored, adding B before C
                                    ' sets d(C, A) = 1 and d(A, C) = -1.
                                    For node = 0 To maxIndex
                                        If d(node, iTask) >= 1 Then
                                            ' In a directed network, a node that comes after iTask
                                            ' yet also before kTask means the new link creates a
                                            ' cycle.
                                            If directed And d(kTask, node) >= 1 Then
                                                GoTo Cyclic
                                            End If
                                            If d(node, kTask) = 0 Then
                                                d(node, kTask) = 1
                                                d(kTask, node) = CInt(backVal / 2)
                                            End If
                                        End If
                                        If d(kTask, node) >= 1 Then
                                            If directed And d(node, iTask) >= 1 Then
                                                GoTo Cyclic
                                            End If
                                            If d(iTask, node) = 0 Then
                                                d(iTask, node) = 1
                                                d(node, iTask) = CInt(backVal / 2)
                                            End If
                                        End If
                                    Next
                                    ' Second sweep joins every node after iTask to every node
                                    ' before kTask; the first sweep only linked them to kTask and
                                    ' iTask themselves.
                                    For node = 0 To maxIndex
                                        If d(node, iTask) >= 1 Then
                                            For node2 = 1 To maxIndex
                                                If node2 <> kTask Then
                                                    ' A node recorded as both before and after kTask
                                                    ' means a cycle has formed.
                                                    If directed And d(node2, kTask) >= 1 And d(kTask, node2) >= 1 Then
                                                        GoTo Cyclic
                                                    End If
                                                    If d(kTask, node2) >= 1 And d(node, node2) = 0 Then
                                                        d(node, node2) = 1
                                                        d(node2, node) = CInt(backVal / 2)
                                                    End If
                                                End If
                                            Next
                                        End If
                                    Next
                                    GoTo NextPred
                                End If
                            Next
                            ' Reached only when no task name matches; matching ignores case and
                            ' surrounding spaces, but '1' and 'Task 1' are still different names.
                            emes1 = "There is a predecessor listed which is not in the task list. "
                            emes1 = emes1 & DrawDeclIOV5.yrname(iTask) & " requires " & predName & " but there is no task named " & predName
                            emes1 += vbCr & vbCr & "Please note that 'Task 1' and '1' are different names!"
                            errCode = 11
                            GoTo ReportError
                        End If
NextPred:
                    Next
                Next
            Case 1, 2
                maxNodeNum = 0
                For iRow = 1 To DrawDeclIOV5.nrows
                    ' Node numbers above 999 give code -70, which errors receives as 0 - (-70) =
                    ' 70 and so shows its canned node-range message and sets solution_error.
                    If DrawDeclIOV5.a(iRow, 1) > 999 Or DrawDeclIOV5.a(iRow, 2) > 999 Then
                        dataform.Problem.CurrentCell = dataform.Problem(1, iRow - 1)
                        errCode = -70
                        GoTo ReportError
                    End If
                    ' CInt rounds a fractional node number to the nearest integer, with .5 going
                    ' to the even neighbour.
                    iTask = CInt(DrawDeclIOV5.a(iRow, 1))
                    jTask = CInt(DrawDeclIOV5.a(iRow, 2))
                    ' A branch that starts and ends at the same node is an error except in the DEC
                    ' module, where only the cursor moves and checking continues.
                    If iTask = jTask Then
                        emes1 = DrawDeclIOV5.yrname(iRow) & " has the same start and end node."
                        If DrawDeclIOV5.yext = "DEC" Then
                            dataform.Problem.CurrentCell = dataform.Problem(2, iRow - 1)
                        Else
                            dataform.Problem.CurrentCell = dataform.Problem(2, iRow - 1)
                            errCode = 14
                            GoTo ReportError
                        End If
                    End If
                    If iTask > maxNodeNum Then
                        maxNodeNum = iTask
                    End If
                    If jTask > maxNodeNum Then
                        maxNodeNum = jTask
                    End If
                Next
                ' d is sized by the largest node number rather than the number of rows, so
                ' numbering may have gaps; node_exists marks the numbers actually used.
                ReDim d(maxNodeNum, maxNodeNum)
                ReDim node_exists(maxNodeNum)
                maxIndex = maxNodeNum
                DrawDeclIOV5.maxnode = maxNodeNum
                For iTask = 0 To maxNodeNum
                    d(iTask, iTask) = 1
                Next
                For iRow = 1 To DrawDeclIOV5.nrows
                    ' The start node plays the predecessor and the end node the task, so the
                    ' task-list linking rules apply unchanged: a branch from 1 to 3 sets d(3, 1) =
                    ' 2.
                    kTask = CInt(DrawDeclIOV5.a(iRow, 1))
                    node_exists(kTask) = True
                    iTask = CInt(DrawDeclIOV5.a(iRow, 2))
                    node_exists(iTask) = True
                    fwdVal = 2
                    backVal = 0 - fwdVal
                    If Not directed Then
                        backVal = fwdVal
                    End If
                    If d(iTask, kTask) < 0 And directed Then
                        emes1 = "There is a problem with the network."
                        emes1 += " You have a cycle in it and this is not permitted"
                        emes1 = emes1 & vbCr & "Examine " & DrawDeclIOV5.yrname(iTask) & " and " & DrawDeclIOV5.yrname(kTask)
                        errCode = 22
                        GoTo ReportError
                    End If
                    d(iTask, kTask) = fwdVal
                    d(kTask, iTask) = backVal
                    For node = 0 To maxIndex
                        If d(node, iTask) >= 1 Then
                            If directed And d(kTask, node) >= 1 Then
                                GoTo Cyclic
                            End If
                            If d(node, kTask) = 0 Then
                                d(node, kTask) = 1
                                d(kTask, node) = CInt(backVal / 2)
                            End If
                        End If
                        If d(kTask, node) >= 1 Then
                            If directed And d(node, iTask) >= 1 Then
                                GoTo Cyclic
                            End If
                            If d(iTask, node) = 0 Then
                                d(iTask, node) = 1
                                d(node, iTask) = CInt(backVal / 2)
                            End If
                        End If
                    Next
                    For node = 0 To maxIndex
                        If d(node, iTask) >= 1 Then
                            For node2 = 1 To maxIndex
                                If node2 <> kTask Then
                                    If directed And d(node2, kTask) >= 1 And d(kTask, node2) >= 1 Then
                                        GoTo Cyclic
                                    End If
                                    If d(kTask, node2) >= 1 And d(node, node2) = 0 Then
                                        d(node, node2) = 1
                                        d(node2, node) = CInt(backVal / 2)
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
                ' nodeCount is the number of distinct node numbers in use.
                nodeCount = 0
                For iTask = 1 To maxNodeNum
                    If node_exists(iTask) Then
                        nodeCount = nodeCount + 1
                    End If
                Next
                ' Connectivity check for option 2: each pass sets d(from, to) = 1 when some used
                ' node via has positive links on both sides, and pass doubles until it reaches
                ' nodeCount - 1. For 9 nodes pass goes 1, 2, 4, 8, so three passes run; at least
                ' one always runs.
                If AON_or_AOA = 2 Then
                    pass = 1
                    Do
                        For fromNode = 1 To maxNodeNum
                            If node_exists(fromNode) Then
                                For toNode = 1 To maxNodeNum
                                    If node_exists(toNode) AndAlso d(fromNode, toNode) = 0 Then
                                        For viaNode = 1 To maxNodeNum
                                            If node_exists(viaNode) AndAlso (d(fromNode, viaNode) > 0 And d(viaNode, toNode) > 0) Then
                                                d(fromNode, toNode) = 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                        pass = pass * 2
                    Loop While pass < nodeCount - 1
                    ' Any pair of used nodes still at 0 counts as disconnected; negative entries
                    ' count as linked.
                    For fromNode = 1 To maxNodeNum
                        If node_exists(fromNode) Then
                            For toNode = 1 To maxNodeNum
                                If node_exists(toNode) AndAlso d(fromNode, toNode) = 0 Then
                                    emes1 = "The network is disconnected. You can not get from node " & Str(fromNode) & " to node" & Str(toNode)
                                    errCode = 20
                                    GoTo ReportError
                                End If
                            Next
                        End If
                    Next
                End If
                ' Two rows with the same start and end node are rejected as duplicate branches.
                For iTask = 1 To DrawDeclIOV5.nrows - 1
                    For jTask = iTask + 1 To DrawDeclIOV5.nrows
                        If DrawDeclIOV5.a(iTask, 1) = DrawDeclIOV5.a(jTask, 1) And DrawDeclIOV5.a(iTask, 2) = DrawDeclIOV5.a(jTask, 2) Then
                            emes1 = "Two branches have identical start and end nodes. "
                            emes1 = emes1 & "See " & DrawDeclIOV5.yrname(iTask) & " and " & DrawDeclIOV5.yrname(jTask)
                            errCode = 14
                            GoTo ReportError
                        End If
                    Next
                Next
        End Select
        ' nPrec and nFol start at -1 so each task's diagonal 1 cancels out; they then count every
        ' task before or after it, indirect ones included. Tasks with none before them are listed
        ' in ready in index order.
        If AON_or_AOA = 0 Then
            nReady = 0
            For iTask = 1 To ntasks
                nPrec(iTask) = -1
                nFol(iTask) = -1
            Next
            For iTask = 1 To ntasks
                For jTask = 1 To ntasks
                    If d(iTask, jTask) > 0 Then
                        nPrec(iTask) = nPrec(iTask) + 1
                        nFol(jTask) = nFol(jTask) + 1
                    End If
                Next
            Next
            For iTask = 1 To ntasks
                If nPrec(iTask) = 0 Then
                    nReady = nReady + 1
                    ready(nReady) = iTask
                End If
            Next
            ' At least one task must have no predecessor; otherwise code 12 is reported.
            If nReady = 0 Then
                emes1 = "There is a problem with the predecessors"
                emes1 += "Every task has a preceding one. -None is able to start"
                errCode = 12
                GoTo ReportError
            End If
        End If
        ' Level assignment runs for both input forms; 999 marks a node without a level yet.
        ReDim xlevel(maxIndex + 1)
        ReDim nlevel(maxIndex + 1)
        ReDim albxy(maxIndex + 1)
        levelPass = 0
        For iTask = 0 To maxIndex
            xlevel(iTask) = 999
        Next
        ' Sweeps repeat until no node is left waiting. A node gets 1 plus the highest level among
        ' nodes before it (d(j, node) <= -1); if any of those is unleveled it waits a sweep. For A
        ' before B before C, A gets 1, B 2, C 3. Undirected networks have no negative entries, so
        ' every node gets level 1. The earlier cycle checks let every node resolve.
        Do
            unresolved = 0
            levelPass = levelPass + 1
            level = levelPass
            For iNode = 0 To maxIndex
                level = 1
                ' For a task list every index from 0 is leveled; for a branch list only node
                ' numbers in use are.
                If node_exists(iNode) Or AON_or_AOA = 0 Then
                    If xlevel(iNode) < 999 Then
                        Continue For
                    End If
                    For jTask = 0 To maxIndex
                        If (node_exists(jTask) Or AON_or_AOA = 0) AndAlso iNode <> jTask AndAlso d(jTask, iNode) <= -1 Then
                            If xlevel(jTask) = 999 Then
                                unresolved = 1
                                GoTo NextLevelNode
                            End If
                            If xlevel(jTask) >= level Then
                                level = xlevel(jTask) + 1
                            End If
                        End If
                    Next
                    ' albxy takes the node's 1-based slot within its level, in the order nodes are
                    ' leveled.
                    xlevel(iNode) = level
                    nlevel(level) = nlevel(level) + 1
                    albxy(iNode) = nlevel(level)
                End If
NextLevelNode:
            Next
        Loop While unresolved = 1
        Exit Sub
' errors receives the negated code, so the message shown is emes1, except -70 which becomes
' errors' own code 70 text.
ReportError:
        answer = errors(0 - errCode, emes1)
        errorfound = True
        Exit Sub
Cyclic:
        emes1 = "There is a problem with the predecessors. There is cyclicality"
        errCode = 12
        GoTo ReportError
OwnPredecessor:
        emes1 = "There is a problem with the predecessors. You have task " & DrawDeclIOV5.yrname(iTask) & " listed as its own predecessor."
        errCode = 12
        GoTo ReportError
    End Sub

    ''' <summary>
    ''' Returns Math.Sqrt of the value as a boxed Double; a negative argument gives NaN rather than
    ''' an error.
    ''' </summary>
    Public Function sqr(x As Single) As Object
        Dim result As Object = Math.Sqrt(x)
        Return result
    End Function

    ''' <summary>
    ''' Formats a Single using DrawDeclIOV5.maxDecimal as nDec and the comma, leading0 and fixed
    ''' flags. Values within 10^-(nDec+1) of a whole number print with no decimals; others print up
    ''' to nDec decimals, or exactly nDec when fixed is set. With nDec 2: 3.4 gives '3.4', 3.0004
    ''' gives '3', 3.9996 gives '4', and 0.25 gives '.25' unless leading0 is set.
    ''' </summary>
    Public Function hFrmt(xx As Single) As String
        On Error Resume Next
        Dim fmt As String
        ' A zero prints as an empty string while the results form's ZEROESTSM option is checked.
        If xx = 0 And My.Forms.results.ZEROESTSM.Checked Then
            hFrmt = ""
            Exit Function
        End If
        Dim nDec As Integer = DrawDeclIOV5.maxDecimal
        Dim absValue As Object = abs(xx)
        ' fixed swaps the tested value for 1.1, which fails every whole-number test, so fixed
        ' always takes the decimal branch with nDec zeros; the real xx still decides the under-1
        ' format and is what gets formatted.
        If DrawDeclIOV5.fixed Then
            absValue = 1.1
        End If
        If absValue = Fix(absValue) Then
            If DrawDeclIOV5.comma Then
                fmt = frmt_int
            Else
                fmt = "####0"
            End If
        ElseIf absValue > Fix(absValue) And absValue - Fix(absValue + 1 / 10 ^ nDec) < 1 / 10 ^ (nDec + 1) Then
            If DrawDeclIOV5.comma Then
                fmt = frmt_int
            Else
                fmt = "####0"
            End If
        ElseIf absValue < Fix(absValue) And absValue + 1 - Fix(absValue) < 1 / 10 ^ (nDec + 1) Then
            If DrawDeclIOV5.comma Then
                fmt = frmt_int
            Else
                fmt = "####0"
            End If
        ElseIf abs(absValue - Fix(absValue)) < 1 / 10 ^ (nDec + 1) Then
            If DrawDeclIOV5.comma Then
                fmt = frmt_int
            Else
                fmt = "####0"
            End If
        Else
            If abs(xx) < 1 Then
                If DrawDeclIOV5.leading0 Then
                    fmt = "0.0"
                Else
                    fmt = ".0"
                End If
            ElseIf DrawDeclIOV5.comma Then
                fmt = "####,0.0"
            Else
                fmt = "####0.0"
            End If
            ' StrDup appends nDec - 1 optional or required digits after the one fixed decimal.
            ' When nDec is 0 the negative count raises an error that On Error Resume Next skips,
            ' so the format keeps one decimal place.
            If Not DrawDeclIOV5.fixed Then
                fmt += StrDup(nDec - 1, "#")
            Else
                fmt += StrDup(nDec - 1, "0")
            End If
        End If
        hFrmt = Trim(Strings.Format(xx, fmt))
    End Function

    ''' <summary>
    ''' Hands a grid's font to its cells and makes its rows high enough for it, as a grid's
    ''' FontChanged asks: Mono's grid does neither, and draws no text in a row lower than the line
    ''' it measures (TextRenderer) and the cell's borders, which for some fonts (DejaVu) is more
    ''' than the font's Height.
    ''' </summary>
    Public Sub ssFontToCells(grid As DataGridView)
        grid.DefaultCellStyle.Font = grid.Font
        grid.RowTemplate.Height = Math.Max(grid.Font.Height + 4, TextRenderer.MeasureText("X", grid.Font).Height + 6)
        ' Rows already in the grid keep their old height when RowTemplate changes, so each one is
        ' set directly.
        For Each r As DataGridViewRow In grid.Rows
            r.Height = grid.RowTemplate.Height
        Next
    End Sub
    ''' <summary>
    ''' Sizes a grid's columns from its font, then the grid and its parent form from the columns and
    ''' rows. zintype scales column width (ignored unless positive; negative also skips the final
    ''' width and height step), col0mult sets the first column's width in column units (0 means 2),
    ''' and extra2 of 1 or more widens a narrow parent to the results width less 400 per unit. The
    ''' parent must be a Form; a grid without rows is left alone because Rows(0) is read.
    ''' </summary>
    Public Sub ssSetGridSizes(curgrid As DataGridView, zintype As Single, Optional col0mult As Single = 0, Optional extra2 As Integer = 0)
        Dim heightMode As Integer, extraHeight As Integer
        Dim parentForm As Form = curgrid.Parent
        If curgrid.RowCount = 0 Then
            Exit Sub
        End If
        Dim colWidth, rowCountBefore, rowHeight, col, maxHeight, resultsW, nCols, totalW, targetW, sizeValue As Object
        Dim fullHeight As Integer
        Dim fontSize As Object
        ' The pass repeats whenever the grid's row count changed while it ran, so sizes are worked
        ' out again for the new rows.
        Do
            rowCountBefore = curgrid.RowCount
            ' A positive table_FontSize is applied to the grid keeping its font name, and the
            ' grid's size is written back, so a grid sized while the setting is 0 fixes the
            ' setting from its own font.
            If table_FontSize > 0 Then
                curgrid.Font = New Font(curgrid.Font.Name, table_FontSize)
            End If
            fontSize = curgrid.Font.Size
            table_FontSize = fontSize
            ' Column width is 9 times the font size, scaled by zintype: size 10 with zintype 0.8
            ' gives 72, and the first column 144 by default.
            colWidth = 9 * fontSize
            If zintype > 0 Then
                colWidth = colWidth * zintype
            End If
            rowHeight = 30.0 * fontSize
            rowHeight = curgrid.Rows(0).Height
            nCols = curgrid.ColumnCount
            curgrid.Width = resultsWidth
            If col0mult = 0 Then
                curgrid.Columns(0).Width = 2 * colWidth
            Else
                curgrid.Columns(0).Width = col0mult * colWidth
            End If
            For col = 1 To nCols - 1
                curgrid.Columns(col).width = colWidth
                ' In LIN, INT and MIX every data column, and in GOA only column nCols - 2, is
                ' narrowed to two thirds (72 becomes 48) once readytoload2 is set, except on
                ' output2.
                If (DrawDeclIOV5.yext = "LIN" Or DrawDeclIOV5.yext = "INT" Or DrawDeclIOV5.yext = "MIX" Or (DrawDeclIOV5.yext = "GOA" And col = nCols - 2)) AndAlso readytoload2 AndAlso UCase(curgrid.Parent.Name) <> "OUTPUT2" Then
                    curgrid.Columns(col).width = 2 * colWidth / 3
                End If
            Next
            ' When the columns fit inside the grid, the parent is widened only on request through
            ' extra2 and only in the Normal window state. When they do not fit, the parent becomes
            ' the columns' width plus 100 if the results form is wider still; otherwise heightMode
            ' becomes -1.
            totalW = totalWidthss(curgrid, 0)
            If totalW < curgrid.Width Then
                If parentForm.WindowState = FormWindowState.Normal Then
                    If extra2 >= 1 Then
                        targetW = My.Forms.results.Width - 400 * extra2
                        If curgrid.Width < targetW Then
                            curgrid.Parent.Width = targetW
                        End If
                    End If
                End If
            Else
                resultsW = My.Forms.results.Width
                If resultsW > totalW Then
                    heightMode = 0
                    If parentForm.WindowState = FormWindowState.Normal Then
                        curgrid.Parent.Width = 100 + totalW
                    End If
                Else
                    heightMode = -1
                End If
            End If
            extraHeight = 500
            sizeValue = Val(curgrid.RowCount) + 2.5 + 1 * rowHeight + 50 + 100
            If Val(curgrid.RowCount) = 0 Then
                sizeValue = (DrawDeclIOV5.nrows + 2.5 + 1) * rowHeight
            End If
            If heightMode = -1 Then
                sizeValue = sizeValue + extraHeight
            End If
            ' The height limit is the gap between the bottom of the results form's extraDataPanel
            ' and the top of its status panel. The grid takes its full height (row height times
            ' row count plus 5, or plus 2 for JOB unless Krajewski) or that limit, whichever is
            ' smaller; 20 rows of height 22 give 550.
            maxHeight = My.Forms.results.StatusPanelV5.Top - My.Forms.results.extraDataPanel.Top - My.Forms.results.extraDataPanel.Height
            rowHeight = curgrid.Rows(0).Height
            fullHeight = rowHeight * (curgrid.RowCount + 5)
            If DrawDeclIOV5.yext = "JOB" Then
                fullHeight = rowHeight * (curgrid.RowCount + 2)
                If DrawDeclIOV5.Krajewski Then
                    fullHeight = rowHeight * (curgrid.RowCount + 5)
                End If
            End If
            If fullHeight < maxHeight Then
                curgrid.Height = fullHeight
            Else
                curgrid.Height = maxHeight
            End If
            maxHeight = curgrid.Parent.Height * 5
            ' Parent height follows the grid only in the Normal window state, and never for the
            ' colorselection form.
            If curgrid.Parent.Name <> "colorselection" Then
                If DrawDeclIOV5.yext <> "JOB" And DrawDeclIOV5.yext <> "DEC" Then
                    If parentForm.WindowState = FormWindowState.Normal Then
                        curgrid.Parent.Height = curgrid.Height
                    End If
                ElseIf parentForm.WindowState = FormWindowState.Normal Then
                    curgrid.Parent.Height = curgrid.Height
                End If
            End If
            If Not (rowCountBefore <> curgrid.RowCount And rowCountBefore <> -99) Then
                Exit Do
            End If
            rowCountBefore = -99
        Loop
        If zintype < 0 Then
            Exit Sub
        End If
        ' The grid's width becomes the total of its visible columns, capped by totalWidthss, and
        ' parents other than dataform get the full height, with extra room for JOB and for INV
        ' submodel 5 on output2.
        sizeValue = totalWidthss(curgrid, 2)
        curgrid.Width = sizeValue
        If curgrid.Parent.Name <> "dataform" Then
            If DrawDeclIOV5.yext = "DEC" Then
                curgrid.Parent.Height = fullHeight
            ElseIf DrawDeclIOV5.yext = "JOB" Then
                curgrid.Parent.Height = fullHeight + 100
            ElseIf DrawDeclIOV5.yext = "INV" And DrawDeclIOV5.submodel = 5 And curgrid.Parent.Name = "output2" Then
                curgrid.Parent.Height = CInt(fullHeight * 1.1)
            Else
                curgrid.Parent.Height = fullHeight
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sums the widths of visible columns and caps the total at 32000. As a side effect every call
    ''' turns on both scroll bars of the grid.
    ''' </summary>
    Public Function totalWidthss(x As DataGridView, ioptions As Integer) As Integer
        Dim parentForm As Form = x.Parent
        Dim col As Integer
        Dim nCols As Integer = x.ColumnCount
        Dim total As Integer = 0
        Dim result As Integer
        For col = 0 To nCols - 1
            If x.Columns(col).Visible Then
                total = total + x.Columns(col).Width
            End If
        Next
        If total < 32000 Then
            result = total
        Else
            result = 32000
        End If
        x.ScrollBars = ScrollBars.Both
        Return result
    End Function

    ''' <summary>
    ''' Colors here are OLE color numbers converted with ColorTranslator.FromOle, and CInt must be
    ''' able to fit them in an Integer; the indexer again takes the column first.
    ''' </summary>
    Public Sub ssRowCellForeColor(x As DataGridView, row As Integer, col As Integer, colorx As Long)
        x(col, row).Style.ForeColor = ColorTranslator.FromOle(CInt(colorx))
    End Sub

    ''' <summary>
    ''' Colors each existing cell of the column through its own style, so rows added later are not
    ''' colored; ssColumnforeColor instead sets the column's default style, which later rows also
    ''' inherit.
    ''' </summary>
    Public Sub ssColumnBackColor(x As DataGridView, col As Integer, colorx As Long)
        Dim row As Integer
        For row = 0 To x.RowCount - 1
            x(col, row).Style.BackColor = ColorTranslator.FromOle(CInt(colorx))
        Next
    End Sub

    Public Sub ssColumnforeColor(x As DataGridView, col As Integer, colorx As Long)
        x.Columns(col).DefaultCellStyle.ForeColor = ColorTranslator.FromOle(CInt(colorx))
    End Sub

    ''' <summary>
    ''' Removes a suffix of toolNameLength characters from a control name, so 'saveButton' with 6
    ''' gives 'save'; a name no longer than the suffix returns 'NoName'.
    ''' </summary>
    Public Function stripToolName(stringName As String, toolNameLength As Integer) As String
        Dim nameLen As Integer = Len(stringName)
        Dim result As String
        If nameLen <= toolNameLength Then
            result = "NoName"
            Return result
        End If
        result = Left(stringName, nameLen - toolNameLength)
        Return result
    End Function

    ''' <summary>
    ''' Despite the name, settings go through VB's GetSetting and SaveSetting, which keep them in
    ''' the current user's registry area under appExeName, section and key rather than in an INI
    ''' file; a missing key returns Default.
    ''' </summary>
    Public Function INIgetstring(section As String, key As String, [Default] As String) As String
        Dim setting As String = GetSetting(appExeName, section, key, [Default])
        Return setting
    End Function

    Public Sub INIputstring(section As String, key As String, ByRef Value As String)
        SaveSetting(appExeName, section, key, Value)
    End Sub

    ''' <summary>
    ''' Loads every stored preference when startorfinish is 1 and saves them when it is 2; any other
    ''' value does nothing. Reading first sets at most one of the Render, Taylor and Krajewski flags
    ''' from booknumber (2 or 3 Render, 4 Taylor, 5 Krajewski). Read errors report code 20, write
    ''' errors code 29, and in both cases Resume Next carries on with the next setting.
    ''' </summary>
    Public Sub get_putINI(startorfinish As Integer)
        Dim idx As Object
        Dim appDir As String
        ' headNames are both the keys of the print header settings and the order of prt_head's
        ' entries 1 to 7.
        Dim headNames(7) As String
        headNames(1) = "Student name"
        headNames(2) = "Course name"
        headNames(3) = "Instructor"
        headNames(4) = "Date"
        headNames(5) = "Time"
        headNames(6) = "Page number"
        headNames(7) = "Filename"
        Dim section As String
        Select Case startorfinish
            Case 1
                On Error GoTo ReadError
                DrawDeclIOV5.Render = False
                DrawDeclIOV5.Taylor = False
                DrawDeclIOV5.Krajewski = False
                If DrawDeclIOV5.booknumber = 2 Then
                    DrawDeclIOV5.Render = True
                End If
                If DrawDeclIOV5.booknumber = 3 Then
                    DrawDeclIOV5.Render = True
                End If
                If DrawDeclIOV5.booknumber = 4 Then
                    DrawDeclIOV5.Taylor = True
                End If
                If DrawDeclIOV5.booknumber = 5 Then
                    DrawDeclIOV5.Krajewski = True
                End If
                section = "File Location"
                appDir = AppDomain.CurrentDomain.BaseDirectory
                ' The data directory defaults to the application's base directory.
                fileLocation = INIgetstring(section, "Data Directory", appDir)
                fileWasSaved = valtf(INIgetstring(section, "fileSaved", "FALSE"))
                On Error GoTo ReadError
                section = "Display options"
                ' A stored size below 8, including text that Val reads as 0, is raised to 8.
                table_FontSize = Val(INIgetstring(section, "Fontsize", "10"))
                If table_FontSize < 8 Then
                    table_FontSize = 8
                End If
                table_fontname = INIgetstring(section, "Fontname", "Arial")
                table_fontBold = valtf(INIgetstring(section, "Fontbold", "FALSE"))
                DrawDeclIOV5.monocolor = valtf(INIgetstring(section, "Monochrome", "FALSE"))
                ' These Integer fields take valtf's Boolean, so TRUE is kept as -1 and any other
                ' text as 0; tf writes any nonzero value back as TRUE.
                statusshow = valtf(INIgetstring(section, "Show status", "TRUE"))
                toolbar_show = valtf(INIgetstring(section, "Toolbar", "1"))
                tipShow = valtf(INIgetstring(section, "Tooltips", "TRUE"))
                tipnumber = Val(INIgetstring(section, "Tooltip number", "0"))
                section = "Colors"
                Dim blue, green, red As Integer
                Dim colorSection As String = section
                ' The custom color is built from the stored red, green and blue before
                ' backColorType picks which results-form routine applies the background: 0
                ' colorDefaultBack, 1 colorsToV4, 2 backColorSelect(True).
                backColorType = INIgetstring(section, "BackColorType", "0")
                red = Val(INIgetstring(section, "backcolorr", "0"))
                green = Val(INIgetstring(section, "backcolorg", "0"))
                blue = Val(INIgetstring(section, "backcolorb", "0"))
                iniSubsLong(1, section, "BackColorG", green, "0")
                iniSubsLong(1, section, "BackColorB", blue, "0")
                backColorCustom = ColorTranslator.FromOle(RGB(red, green, blue))
                Select Case backColorType
                    Case 0
                        My.Forms.results.colorDefaultBack()
                    Case 1
                        My.Forms.results.colorsToV4()
                    Case 2
                        My.Forms.results.backColorSelect(True)
                End Select
                ' The answer colors are stored as OLE color numbers, with defaults equal to
                ' defAnswers, defSecondaryAnswers and defBadAnswers.
                iniSubsLong(1, colorSection, "Answers", solClranswer, 16711680)
                iniSubsLong(1, colorSection, "Secondary Answers", solClranswer2, 16711935)
                iniSubsLong(1, colorSection, "Bad Answers", solClranswerbad, 255)
                section = "Print options"
                printfname = INIgetstring(section, "Print file", "(none)")
                ' Keys are built with Str, so the first print option is stored as 'Print option
                ' 1'.
                For idx = 1 To 7
                    prt_options(idx) = valtf(INIgetstring(section, "Print option" & Str(idx), ""))
                Next
                For idx = 1 To 4
                    prt_margins(idx) = Val(INIgetstring(section, "Print margins" & Str(idx), "0"))
                Next
                prt_table = valtf(INIgetstring(section, "Table/Equations", "TRUE"))
                prt_header_always = valtf(INIgetstring(section, "Header Print", "FALSE"))
                For idx = 1 To 7
                    prt_head(idx) = valtf(INIgetstring(section, headNames(idx), "TRUE"))
                Next
                prt_timing = valtf(INIgetstring(section, "Print each time", "TRUE"))
                prt_bold = valtf(INIgetstring(section, "Bold answers", "TRUE"))
                prt_italic = valtf(INIgetstring(section, "Italic answers", "FALSE"))
                ' When a printer exists, On Error Resume Next replaces the ReadError handler for
                ' the rest of the read, so later errors are skipped without a message.
                If printer_exists Then
                    On Error Resume Next
                End If
                prt_linespacing = Val(INIgetstring(section, "Line spacing", "1"))
                prt_to_printer = True
                prt_style = Val(INIgetstring(section, "Print Style", "1"))
                section = "Graph Default Values"
                iniSubsINT(1, section, "BackColorGraphR", colorBackGraphR, 0)
                iniSubsINT(1, section, "BackColorGraphG", colorBackGraphG, 0)
                iniSubsINT(1, section, "BackColorGraphB", colorBackGraphB, 0)
                iniSubsINT(1, section, "foreColorGraphR", colorForeGraphR, 0)
                iniSubsINT(1, section, "foreColorGraphG", colorForeGraphG, 0)
                iniSubsINT(1, section, "foreColorGraphB", colorForeGraphB, 0)
                section = "Files"
                For idx = 1 To 4
                    last4FilesList(idx) = INIgetstring(section, "LastfileL" & Str(idx), "")
                    last4FilesActual(idx) = INIgetstring(section, "LastfileA" & Str(idx), "")
                Next
                section = "Window State"
                ' A negative stored position or size forces the state to 2, FormWindowState's
                ' value for Maximized.
                rsltWindowState = Val(INIgetstring(section, "Window State", "3"))
                rsltTop = Val(INIgetstring(section, "Window Top", 228))
                rsltLeft = Val(INIgetstring(section, "Window Left", 178))
                rsltHeight = Val(INIgetstring(section, "Window Height", 765))
                rsltWidth = Val(INIgetstring(section, "Window Width", 1055))
                If rsltTop < 0 Then
                    rsltWindowState = 2
                End If
                If rsltLeft < 0 Then
                    rsltWindowState = 2
                End If
                If rsltHeight < 0 Then
                    rsltWindowState = 2
                End If
                If rsltWidth < 0 Then
                    rsltWindowState = 2
                End If
                section = "Instruction Options"
                section = "User preferences"
                checkprogclose = valtf(INIgetstring(section, "checkprogclose", "FALSE"))
                dropWindow = valtf(INIgetstring(section, "dropwindow", "TRUE"))
                showfrmOutputs = valtf(INIgetstring(section, "showfrmoutputs", "FALSE"))
                openAllWindows = valtf(INIgetstring(section, "openallwindows", "FALSE"))
                fullWindow = valtf(INIgetstring(section, "fullwindow", "FALSE"))
                autoResizeOption = valtf(INIgetstring(section, "autoresize", "FALSE"))
                graphFontBold = valtf(INIgetstring(section, "graphFontBold", "FALSE"))
                defTitle = INIgetstring(section, "Default title", "(untitled)")
                enterGoDown = valtf(INIgetstring(section, "enterGoDown", "FALSE"))
                enterColumn1 = valtf(INIgetstring(section, "enterColumn1", "FALSE"))
                enterSave = valtf(INIgetstring(section, "entersave", "FALSE"))
                enterSolve = valtf(INIgetstring(section, "entersolve", "TRUE"))
                openAsSolved = valtf(INIgetstring(section, "openasSolved", "FALSE"))
                useMenuForm = valtf(INIgetstring(section, "useMenuForm", "TRUE"))
                iniSubsINT(1, section, "BackIndex", backIndex, 0)
                iniSubsINT(1, section, "ForeIndex", foreIndex, 47)
                section = "Window State"
                ' Whatever was read for them, foreIndex and backIndex end as 9 and 8.
                foreIndex = 9
                backIndex = 8
            ' Write side: the status setting is refreshed from the panel's visibility before
            ' saving, and window bounds come from the results form's current values.
            Case 2
                On Error GoTo WriteError
                section = "File Location"
                INIputstring(section, "Data Directory", fileLocation)
                ' Boolean preferences go through tfb and Integer-held ones through tf, so both are
                ' read back with valtf.
                INIputstring(section, "fileSaved", tfb(fileWasSaved))
                section = "Display options"
                INIputstring(section, "Fontsize", Str(table_FontSize))
                INIputstring(section, "Fontname", table_fontname)
                INIputstring(section, "Fontbold", tfb(table_fontBold))
                INIputstring(section, "Monochrome", tf(DrawDeclIOV5.monocolor))
                statusshow = My.Forms.results.StatusPanelV5.Visible
                INIputstring(section, "Show status", tf(statusshow))
                INIputstring(section, "Toolbar", tf(toolbar_show))
                INIputstring(section, "Tooltips", tf(tipShow))
                INIputstring(section, "Tooltip number", Str(tipnumber))
                section = "Graph Default Values"
                ' Graph colors are Integers passed to a String parameter, so they are written as
                ' plain decimal text without the leading space Str would add; Val reads both
                ' forms.
                INIputstring(section, "BackColorGraphR", colorBackGraphR)
                INIputstring(section, "BackColorGraphg", colorBackGraphG)
                INIputstring(section, "BackColorGraphb", colorBackGraphB)
                INIputstring(section, "ForeColorGraphR", colorForeGraphR)
                INIputstring(section, "ForeColorGraphg", colorForeGraphG)
                INIputstring(section, "ForeColorGraphb", colorForeGraphB)
                section = "Files"
                For idx = 1 To 4
                    INIputstring(section, "LastfileL" & Str(idx), last4FilesList(idx))
                    INIputstring(section, "LastfileA" & Str(idx), last4FilesActual(idx))
                Next
                section = "User preferences"
                INIputstring(section, "showfrmoutputs", tfb(showfrmOutputs))
                INIputstring(section, "dropwindow", tfb(dropWindow))
                INIputstring(section, "openallwindows", tfb(openAllWindows))
                INIputstring(section, "autoresize", tfb(autoResizeOption))
                INIputstring(section, "fullwindow", tfb(fullWindow))
                INIputstring(section, "graphFontBold", tfb(graphFontBold))
                INIputstring(section, "enterGoDown", tfb(enterGoDown))
                INIputstring(section, "enterColumn1", tfb(enterColumn1))
                INIputstring(section, "Default title", defTitle)
                INIputstring(section, "entersave", tfb(enterSave))
                INIputstring(section, "entersolve", tfb(enterSolve))
                INIputstring(section, "openasSolved", tfb(openAsSolved))
                INIputstring(section, "useMenuForm", tfb(useMenuForm))
                INIputstring(section, "checkprogclose", tfb(checkprogclose))
                iniSubsINT(2, section, "BackIndex", backIndex, 0)
                iniSubsINT(2, section, "ForeIndex", foreIndex, 14)
                section = "Window State"
                ' Str of the FormWindowState value is stored, and the read side turns it back into
                ' a number with Val.
                INIputstring(section, "Window State", Str(My.Forms.results.WindowState))
                INIputstring(section, "Window Top", Str(My.Forms.results.Top))
                INIputstring(section, "Window Left", Str(My.Forms.results.Left))
                INIputstring(section, "Window Height", Str(My.Forms.results.Height))
                INIputstring(section, "Window Width", Str(My.Forms.results.Width))
                section = "Colors"
                INIputstring(section, "backColorType", Str(backColorType))
                ' The custom background is saved as its R, G and B bytes under backColorR, G and
                ' B, which the read side finds as backcolorr and so on because registry key names
                ' ignore case.
                INIputstring(section, "backColorR", backColorCustom.R)
                INIputstring(section, "backColorG", backColorCustom.G)
                INIputstring(section, "backColorB", backColorCustom.B)
                On Error GoTo ExitPoint
        End Select
ExitPoint:
        Exit Sub
ReadError:
        errors(20, "get_putINI")
        Resume Next
WriteError:
        errors(29, "get_putINI")
        Resume Next
    End Sub

    ''' <summary>
    ''' Only 'TRUE', in any case, gives True; anything else, including '1' or '-1', gives False.
    ''' </summary>
    Public Function valtf(a As String) As Boolean
        Dim result As Boolean
        If UCase(a) = "TRUE" Then
            result = True
        Else
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' getorput 1 reads the key into item with Val, using Str(defaultnum) as the default, so a
    ''' missing key gives defaultnum and non-numeric text gives 0. Any other getorput writes
    ''' Str(item), whose leading space for non-negative numbers Val ignores on reading.
    ''' </summary>
    Public Sub iniSubsLong(getorput As Integer, section As String, key As String, ByRef item As Long, defaultnum As Long)
        Dim defaultText, itemText As String
        If getorput = 1 Then
            defaultText = Str(defaultnum)
            Dim setting As String = GetSetting(appExeName, section, key, defaultText)
            item = Val(setting)
        Else
            itemText = Str(item)
            SaveSetting(appExeName, section, key, itemText)
        End If
    End Sub

    ''' <summary>
    ''' Integer counterpart of iniSubsLong with the same read and write rules.
    ''' </summary>
    Public Sub iniSubsINT(getorput As Integer, section As String, key As String, ByRef item As Integer, defaultnum As Integer)
        Dim defaultText, itemText As String
        If getorput = 1 Then
            defaultText = Str(defaultnum)
            Dim setting As String = GetSetting(appExeName, section, key, defaultText)
            item = Val(setting)
        Else
            itemText = Str(item)
            SaveSetting(appExeName, section, key, itemText)
        End If
    End Sub

    ''' <summary>
    ''' Pairs with valtf for Boolean settings: True becomes 'TRUE' and False 'FALSE'.
    ''' </summary>
    Public Function tfb(Value As Boolean) As String
        Dim result As String
        If Value Then
            result = "TRUE"
        Else
            result = "FALSE"
        End If
        Return result
    End Function

    ''' <summary>
    ''' For Integer-held flags: any nonzero value, including VB's True of -1, gives 'TRUE'.
    ''' </summary>
    Public Function tf(Value As Integer) As String
        Dim result As String
        If Value <> 0 Then
            result = "TRUE"
        Else
            result = "FALSE"
        End If
        Return result
    End Function

    ''' <summary>
    ''' Sets p to this module's form instance whose name matches the results form's active MDI
    ''' child. An unlisted name leaves p unchanged; with no active child, reading its Name fails,
    ''' the case getActiveGrid checks for.
    ''' </summary>
    Public Sub getActiveChild(ByRef p As Form)
        Dim childName As String = My.Forms.results.ActiveMdiChild.Name
        If childName = "dataform" Then
            p = dataform
        ElseIf childName = "output1" Then
            p = output1
        ElseIf childName = "output2" Then
            p = output2
        ElseIf childName = "output3" Then
            p = output3
        ElseIf childName = "output4" Then
            p = output4
        ElseIf childName = "output5" Then
            p = output5
        ElseIf childName = "output6" Then
            p = output6
        End If
    End Sub

    ''' <summary>
    ''' Same matching as getActiveChild. Returns Nothing when no child is active or its name is not
    ''' listed. p is an Object, as the global g passed in also holds lot sizing's parameter.
    ''' </summary>
    Public Sub getActiveGrid(ByRef p As Object)
        If My.Forms.results.ActiveMdiChild Is Nothing Then
            p = Nothing
            Exit Sub
        End If
        Dim childName As String = My.Forms.results.ActiveMdiChild.Name
        If childName = "dataform" Then
            p = dataform.Problem
        ElseIf childName = "output1" Then
            p = output1.Problem
        ElseIf childName = "output2" Then
            p = output2.Problem
        ElseIf childName = "output3" Then
            p = output3.Problem
        ElseIf childName = "output4" Then
            p = output4.Problem
        ElseIf childName = "output5" Then
            p = output5.Problem
        ElseIf childName = "output6" Then
            p = output6.Problem
        Else
            p = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the bounding rectangle of the selected cells: i1 and i2 are the first and last rows,
    ''' j1 and j2 the first and last columns, all 0-based. Unselected cells inside it still count,
    ''' so cells (row 2, col 1) and (row 4, col 3) give 2, 1, 4, 3. With nothing selected the bounds
    ''' stay 999999 and -999999, so i1 &gt; i2 marks an empty selection. Every cell is visited.
    ''' </summary>
    Public Sub getSelectedCells(ByRef g As DataGridView, ByRef i1 As Integer, ByRef j1 As Integer, ByRef i2 As Integer, ByRef j2 As Integer)
        i1 = 999999
        j1 = 999999
        i2 = -999999
        j2 = -999999
        Dim row, col As Integer
        For row = 0 To g.RowCount - 1
            For col = 0 To g.ColumnCount - 1
                If g(col, row).Selected Then
                    If row < i1 Then
                        i1 = row
                    End If
                    If col < j1 Then
                        j1 = col
                    End If
                    If row > i2 Then
                        i2 = row
                    End If
                    If col > j2 Then
                        j2 = col
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Solves the program in aalp, bblp and lleg by the two-phase simplex method, pivoting the
    ''' tableau dlp in place; nrows and ncols count constraints and real variables. ians returns 0
    ''' at an optimum, 2 when phase 1 ends with an artificial above zero, and 1 or 2 when no
    ''' ratio-test row exists. With stepwaspushed each call draws the tableau in output1 and
    ''' returns; a call with istep = 2 resumes from dlp, varBasic and the Static variables.
    ''' </summary>
    Public Sub lpsolver(ByRef ians As Object, nrows As Object, ncols As Object)
        ' Static locals keep their values between calls, which step mode needs in order to
        ' continue where the previous call stopped.
        Static epsilon As Object
        Static phaseFlag As Integer
        Static displayRows As Object
        Static iterCount As Object
        Static phase As Object
        Static rhsCol As Object
        Dim displayError As Integer
        Dim iRow, hasArtificial As Object
        Dim returnPoint As Integer
        Dim iCol, rhsDisplayCol, colOffset, iRow2 As Object
        Dim pivotCol As Integer
        ' A fresh solve clears varBasic and varDual; a resumed step keeps them.
        If istep <> 2 Then
            ReDim varBasic(199)
            ReDim varDual(199)
        End If
        Dim basisNames() As String
        Dim basicVar, iCol2 As Integer
        Dim answerCode As Object
        Dim displayReturn As Integer
        Dim varType, basicType, basicIndex, maxVars, nDisplayCols As Object
        Dim pivotRow As Integer
        Dim instruction As String
        Dim maxReduced As Object
        Dim zeroTol As Object = 0.000001
        Dim iterTitle As String
        Dim factor As Object
        Dim pivotValue As Double
        Dim ratio, minRatio As Object
        Dim iDisplayCol As Integer
        ' Step-mode resume: turns the selected grid column back into a tableau column. Variable j
        ' sits in grid column j for booknumber 1, j + 1 for other books (Cj and basic-variable
        ' columns come first) and j + 2 under Taylor, where the quantity column also comes first.
        If istep = 2 Then
            For iCol = 0 To output1.Problem.ColumnCount - 1
                If output1.Problem.Columns(iCol).selected Then
                    pivotCol = iCol
                    If DrawDeclIOV5.Taylor Then
                        pivotCol = iCol - 1
                        GoTo ColumnPicked
                    Else
                        GoTo ColumnPicked
                    End If
                End If
            Next
            ' With no column selected the message is shown and pivotCol stays 0, which the check
            ' below then rejects.
            MsgBox("No column was selected")
ColumnPicked:
            If DrawDeclIOV5.booknumber <> 1 Then
                pivotCol = pivotCol - 1
            End If
            If pivotCol < 1 Then
                MsgBox("You can not pick this column")
                Exit Sub
            End If
            ' phaseFlag -1 means the previous display marked the end of phase 1, so this step
            ' rebuilds the phase 2 objective before any ratio test.
            If phaseFlag = -1 Then
                phaseFlag = 0
                GoTo StartPhase2
            Else
                GoTo RatioTest
            End If
        End If
        ' Setup: each row gets a slack (type 1), an artificial (type 2), or an artificial followed
        ' by a surplus with coefficient -1 (type 3), the shapes of <=, = and >= rows, and each
        ' row's first added column starts in the basis. Two variables with a type 1 and a type 3
        ' row give slack in column 3, artificial in 4, surplus in 5 and right-hand side in 6.
        maxVars = 1000
        ReDim iambasic(maxVars)
        ReDim ijktype(maxVars)
        displayRows = 1
        rhsCol = 1
        epsilon = 0.000001
        var = ncols + 1
        varType = 0
        hasArtificial = False
        var = ncols + 1
        ReDim rowvar(nrows)
        ReDim yrn(nrows)
        For iRow = 1 To nrows
            For iCol = 1 To ncols
                dlp(iRow, iCol) = aalp(iRow, iCol)
                If DrawDeclIOV5.yext <> "PRO" Then
                    ycn(iCol) = DrawDeclIOV5.ycname(iCol)
                End If
            Next
            ' The row's first added column starts basic, with 1 in that row and 0 in every other
            ' row, including row 0.
            varBasic(iRow) = var
            varDual(iRow) = var
            iambasic(var) = 1
            For iRow2 = 0 To nrows
                dlp(iRow2, var) = 0
            Next
            dlp(iRow, var) = 1
            ycn(var) = ""
            If lleg(iRow) = 1 Then
                ycn(var) = "slack" & Str(iRow)
                ijktype(var) = 1
                rowvar(iRow) = var
                yrn(iRow) = ycn(var)
                var = var + 1
            End If
            If lleg(iRow) >= 2 Then
                hasArtificial = True
                ycn(var) = "artfcl" & Str(iRow)
                ' Artificials start with -1 in the objective row; the phase 1 setup below adds
                ' their rows to it, so each basic artificial ends with 0 there.
                dlp(0, var) = -1
                ijktype(var) = 3
                rowvar(iRow) = var
                yrn(iRow) = ycn(var)
                var = var + 1
            End If
            If lleg(iRow) = 3 Then
                ' Marks the artificial just added as belonging to a type 3 row; DriveOutArtificial
                ' relies on that row's surplus being the very next column.
                ijktype(var - 1) = 4
                ycn(var) = "surplus" & Str(iRow)
                varDual(iRow) = var
                dlp(0, var) = 0
                For iRow2 = 0 To nrows
                    dlp(iRow2, var) = 0
                Next
                dlp(iRow, var) = -1
                ijktype(var) = 2
                rowvar(iRow) = var
                yrn(iRow) = ycn(var)
                var = var + 1
            End If
        Next
        ' After the loop var is the right-hand-side column, filled from bblp for every row
        ' including the objective row 0.
        dlp(0, var) = 0
        For iRow = 0 To nrows
            dlp(iRow, var) = bblp(iRow)
        Next
        ' Phase 1 costs for display: 1 on artificials (types 3 and 4), 0 elsewhere.
        ReDim cjs(var)
        For iCol = 1 To var
            cjs(iCol) = 0
            If ijktype(iCol) >= 3 Then
                cjs(iCol) = 1
            End If
        Next
        ' Iteration snapshots are kept only for problems of at most 10 rows and 14 variables.
        If nrows <= 10 And ncols <= 14 Then
            ReDim ziter_display(20, nrows + 2, var + 2)
            ReDim lpIterationLabel(20)
        End If
        If stepwaspushed Then
            istep = 1
        Else
            istep = 0
        End If
        phase = 1
        iterCount = 0
        ' Without artificials the starting slack basis is already feasible, so phase 1 is skipped.
        If hasArtificial = False Then
            GoTo StartPhase2
        End If
        If nrows <= 10 And ncols <= 14 Then
            lpIterationLabel(1) = "Phase 1 - Iteration 1"
        End If
        ' Phase 1 objective: every entry except on artificials is zeroed, then each row carrying
        ' an artificial is added in. Each column then holds its coefficient sum over those rows,
        ' and the right-hand side the total those artificials currently hold; driving that total
        ' to zero removes them from the basis.
        For iCol = 1 To var
            If InStr(ycn(iCol), "art") = 0 Then
                dlp(0, iCol) = 0
            End If
        Next
        For iRow = 1 To nrows
            If lleg(iRow) > 1 Then
                For iCol = 1 To var
                    dlp(0, iCol) = dlp(0, iCol) + dlp(iRow, iCol)
                Next
            End If
        Next
        returnPoint = 1
        GoTo StartIterating
' Phase 1 has stopped; a basic artificial with a positive value means no feasible point exists,
' returned as ians 2.
Phase1Check:
        For iRow = 1 To nrows
            answerCode = 2
            basicVar = varBasic(iRow)
            basicType = ijktype(basicVar)
            If basicType >= 3 And dlp(iRow, var) > 0 Then
                ians = answerCode
                solution_value = dlp(0, var)
                Exit Sub
            End If
        Next
' Phase 2 objective: row 0 becomes the original coefficients times mult, then the multiple of each
' basic row is subtracted so basic columns read 0; rows whose basic variable is still an
' artificial are skipped. A positive row 0 entry then marks a column that would raise the
' objective.
StartPhase2:
        If hasArtificial = True And iterCount < 20 Then
            If nrows <= 10 And ncols <= 14 Then
                lpIterationLabel(iterCount + 1) = "Phase 2"
            End If
        End If
        phase = 2
        ReDim cjs(var)
        For iCol = 1 To var
            cjs(iCol) = 0
        Next
        For iCol = 1 To ncols
            cjs(iCol) = aalp(0, iCol)
        Next
        For iCol = 1 To var
            dlp(0, iCol) = 0
        Next
        mult = 1
        If DrawDeclIOV5.minmaxtog = 2 Then
            mult = -1
        End If
        For iCol = 1 To var
            If iCol <= ncols Then
                dlp(0, iCol) = aalp(0, iCol) * mult
            End If
        Next
        For iRow = 1 To nrows
            pivotCol = varBasic(iRow)
            factor = dlp(0, pivotCol)
            basicType = ijktype(pivotCol)
            If basicType >= 3 Then
                Continue For
            End If
            For iCol = 1 To var
                dlp(0, iCol) = dlp(0, iCol) - factor * dlp(iRow, iCol)
            Next
        Next
        returnPoint = 2
StartIterating:
        GoTo NextIteration
' ians 0: optimum reached; dlp(0, var) holds minus the objective value after multiplying by mult.
Optimal:
        ians = 0
        solution_value = dlp(0, var)
        Exit Sub
' Each iteration first honors cancel_was_pushed, then stores a snapshot, then either draws the
' tableau in step mode or picks the next pivot itself.
NextIteration:
        If cancel_was_pushed Then
            solution_value = dlp(0, var)
            Exit Sub
        End If
        ' The iteration count is shown in the instruction line for LIN, and after projinst for
        ' PRO.
        iterCount = iterCount + 1
        If DrawDeclIOV5.yext = "LIN" Then
            set_instruction("Iteration" & Str(iterCount), -1)
        ElseIf DrawDeclIOV5.yext = "PRO" Then
            set_instruction(projinst & vbCr & "Linear program iteration" & Str(iterCount), -1)
        End If
        displayReturn = 1
        GoTo StoreDisplay
AfterDisplay:
        maxiter = iterCount
        If stepwaspushed Then
            GoTo ShowTableau
        Else
            GoTo ChoosePivot
        End If
Finished:
        solution_value = dlp(0, var)
        Exit Sub
' In phase 1 any basic artificial sends control to DriveOutArtificial; once none is basic, phase 1
' is over and control goes to Phase1Check.
ChoosePivot:
        If phase = 1 Then
            For iRow = 1 To nrows
                basicVar = varBasic(iRow)
                basicType = ijktype(basicVar)
                If basicType >= 3 Then
                    GoTo DriveOutArtificial
                End If
            Next
            Select Case returnPoint
                Case 1
                    GoTo Phase1Check
                Case 2
                    GoTo Optimal
            End Select
            MsgBox("We should not get here")
            Exit Sub
' Handles only an artificial at value 0: pivoting on any nonzero entry of its row, even a negative
' one, leaves every right-hand side unchanged because that row's right-hand side is 0. The row's
' own surplus is preferred when positive, else the first non-artificial column with a nonzero
' entry. If no such row exists, the ordinary entering rule below runs.
DriveOutArtificial:
            pivotRow = 0
            pivotCol = 0
            For iRow = 1 To nrows
                basicIndex = varBasic(iRow)
                varType = ijktype(basicIndex)
                If varType < 3 Then
                    Continue For
                End If
                If dlp(iRow, var) <> 0 Then
                    Continue For
                End If
                If ijktype(basicIndex + 1) = 2 And dlp(iRow, basicIndex + 1) > 0 Then
                    pivotRow = iRow
                    pivotCol = basicIndex + 1
                    GoTo Pivot
                End If
                pivotRow = iRow
                For iCol = 1 To var - 1
                    basicIndex = ijktype(iCol)
                    If ijktype(iCol) >= 3 Then
                        Continue For
                    End If
                    If dlp(pivotRow, iCol) = 0 Then
                        Continue For
                    End If
                    pivotCol = iCol
                    pivotRow = iRow
                    GoTo Pivot
                Next
            Next
        End If
        ' Entering column: the largest positive row 0 entry among non-artificial columns, the
        ' first on ties. When none exceeds epsilon the current phase is finished.
        maxReduced = 0
        For iCol = 1 To var - 1
            If ijktype(iCol) < 3 And dlp(0, iCol) > maxReduced Then
                maxReduced = dlp(0, iCol)
                pivotCol = iCol
            End If
        Next
        If abs(maxReduced) < epsilon Then
            Select Case returnPoint
                Case 1
                    GoTo Phase1Check
                Case 2
                    GoTo Optimal
            End Select
            MsgBox("We should not get here")
        End If
' Ratio test: among rows whose entry in the entering column exceeds epsilon, the smallest
' right-hand side divided by that entry picks the leaving row, the first on ties. Entries 3 and 4
' with right-hand sides 12 and 8 give ratios 4 and 2, so the second row leaves. No such row means
' the column can grow without limit.
RatioTest:
        minRatio = INFINITY
        pivotRow = -1
        For iRow = 1 To nrows
            If dlp(iRow, pivotCol) <= epsilon Then
                Continue For
            End If
            ratio = dlp(iRow, var) / dlp(iRow, pivotCol)
            If ratio < minRatio Then
                minRatio = ratio
                pivotRow = iRow
            End If
        Next
        ' In step mode the chosen column is refused and ians is 1; otherwise ians is 1 when phase
        ' 2 has a positive pivotCol and 2 in any other case.
        If pivotRow <= 0 Then
            If istep > 0 Then
                MsgBox("You can not pick this column")
                solution_value = dlp(0, var)
                ians = 1
                Exit Sub
            End If
            ians = 2
            If pivotCol > 0 And phase = 2 Then
                ians = 1
            End If
            Exit Sub
        End If
' The leaving variable is marked nonbasic (2 for an artificial of a type 3 row), the pivot row is
' divided by the pivot, and every other row, row 0 included, has the pivot row's multiple
' subtracted. Columns of other basic variables are skipped since their pivot-row entry is 0 and
' the update would not change them. Entries below zeroTol become 0.
Pivot:
        pivotValue = dlp(pivotRow, pivotCol)
        iCol = varBasic(pivotRow)
        If ijktype(iCol) < 4 Then
            iambasic(iCol) = 0
        Else
            iambasic(iCol) = 2
        End If
        varBasic(pivotRow) = pivotCol
        iambasic(pivotCol) = 1
        For iCol = 1 To var
            dlp(pivotRow, iCol) = dlp(pivotRow, iCol) / pivotValue
        Next
        For iCol = 1 To var
            If iCol = pivotCol Then
                Continue For
            End If
            If iambasic(iCol) = 1 Then
                Continue For
            End If
            For iRow = 0 To nrows
                If iRow <> pivotRow Then
                    factor = dlp(iRow, pivotCol)
                    dlp(iRow, iCol) = dlp(iRow, iCol) - factor * dlp(pivotRow, iCol)
                    If abs(dlp(iRow, iCol)) < zeroTol Then
                        dlp(iRow, iCol) = 0
                    End If
                End If
            Next
        Next
        ' The pivot column is skipped by the update above, so it is written here as an exact unit
        ' column.
        For iRow = 0 To nrows
            dlp(iRow, pivotCol) = 0
        Next
        dlp(pivotRow, pivotCol) = 1
        GoTo NextIteration
' Step-mode display: rebuilds output1 with one row per constraint plus two summary rows, titles
' the columns by book, preselects the column the method would enter next and returns. The layout
' must match the offsets the resume path subtracts.
ShowTableau:
        i_iterate = -1
        displayRows = nrows
        rhsCol = var
        ' booknumber 1 shows one row fewer and has no Cj column.
        If DrawDeclIOV5.booknumber = 1 Then
            displayRows = displayRows - 1
        End If
        nDisplayCols = rhsCol + 1
        If DrawDeclIOV5.booknumber <> 1 Then
            nDisplayCols = nDisplayCols + 1
        End If
        ' Each step rebuilds, sizes and locks the grid through ssCreate, ssSetGridSizes and
        ' ssAllowInput.
        ssCreate(output1.Problem, displayRows + 2, nDisplayCols)
        For iCol2 = 1 To output1.Problem.ColumnCount - 1
            output1.Problem.Columns(iCol2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            output1.Problem.Columns(iCol2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        ssSetGridSizes(output1.Problem, 0.8, 0, 0)
        ssAllowInput(output1.Problem, 0)
        iterTitle = "Simplex Iteration " & Str(iterCount)
        output1.Problem.Text = iterTitle
        ycn(rhsCol) = "RHS"
        If DrawDeclIOV5.booknumber <> 1 Then
            output1.Problem.Columns(0).HeaderText = "Cj"
            If DrawDeclIOV5.Taylor Then
                rhsDisplayCol = 2
                colOffset = 2
            Else
                rhsDisplayCol = var + 1
                colOffset = 1
            End If
            output1.Problem.Columns(1).HeaderText = "Basic Variables"
            ' Under Taylor the quantity column is grid column 2 and variables follow from column
            ' 3; otherwise variables start at column 2 and quantity comes last.
            output1.Problem.Columns(rhsDisplayCol).headertext = vbCr & "Quantity"
            For iDisplayCol = 1 To rhsCol - 1
                output1.Problem.Columns(iDisplayCol + colOffset).headertext = (Str(cjs(iDisplayCol)) & vbCr) + ycn(iDisplayCol)
            Next
            output1.Problem.Columns(0).Width = output1.Problem.Columns(2).Width
        Else
            output1.Problem.Columns(0).HeaderText = "Basic Variable"
            For iCol2 = 1 To rhsCol
                output1.Problem.Columns(iCol2).HeaderText = ycn(iCol2)
            Next
        End If
        output1.Show()
        output1.Problem.Visible = True
        output1.WindowState = FormWindowState.Maximized
        instruction = DrawDeclIOV5.Progname & " has selected a column to enter the basis. You may change this by clicking on a different column. Press the 'step' button to continue."
        set_instruction(instruction, -1)
        ' Full-column selection with single select makes a click pick exactly one entering column,
        ' which the resume path reads back.
        With output1.Problem
            .SelectionMode = DataGridViewSelectionMode.FullColumnSelect
            .MultiSelect = False
        End With
        output1.Problem.Columns(1).Selected = True
        output1.Problem.Refresh()
        ' Phase 1 ending during a step switches to phase 2 here; when stepping, phaseFlag -1 makes
        ' the next call rebuild the phase 2 objective first.
        If phase = 2 Then
        Else
            For iRow = 1 To nrows
                basicVar = varBasic(iRow)
                basicType = ijktype(basicVar)
                If basicType >= 3 Then
                    GoTo ChooseEntering
                End If
            Next
            phase = 2
            phaseFlag = 0
            If istep = 2 Then
                set_instruction("Phase I has ended. Press STEP button to begin phase 2", -1)
                phaseFlag = -1
            End If
        End If
' Preselects the column with the largest positive row 0 entry, shifted by the same offsets as the
' grid layout; with none positive and phaseFlag 0 the user is told the tableau is optimal.
ChooseEntering:
        maxReduced = 0
        For iCol = 1 To var - 1
            If ijktype(iCol) < 3 And dlp(0, iCol) > maxReduced Then
                maxReduced = dlp(0, iCol)
                pivotCol = iCol
            End If
        Next
        If maxReduced <= 0 And phaseFlag = 0 Then
            instruction = "This is the optimal solution. Press finish to end the iterations or select a column to enter the basis."
            set_instruction(instruction, -1)
        End If
        If DrawDeclIOV5.booknumber <> 1 Then
            pivotCol = pivotCol + 1
        End If
        If DrawDeclIOV5.Taylor Then
            pivotCol = pivotCol + 1
        End If
        output1.Problem.Columns(pivotCol).Selected = True
        GoTo Finished
' Text snapshot of the tableau. The last row shows row 0 itself as cj-zj; the row above shows zj
' as cj minus that entry, so cj 5 and cj-zj 2 give zj 3; earlier rows show each basic variable's
' name, its cj and its row. Snapshots stop after 20 iterations or for larger problems.
StoreDisplay:
        If nrows > 10 Or ncols > 14 Or iterCount > 20 Then
            GoTo AfterDisplay
        End If
        ' After the first display error every later snapshot in this call is skipped.
        If displayError <> 0 Then
            GoTo AfterDisplay
        End If
        On Error GoTo DisplayFailed
        If DrawDeclIOV5.Taylor Then
            rhsDisplayCol = 2
            colOffset = 2
        Else
            rhsDisplayCol = var + 1
            colOffset = 1
        End If
        For iRow = 1 To nrows + 2
            Select Case iRow
                Case nrows + 2
                    ziter_display(iterCount, iRow, 1) = "cj-zj"
                    ziter_display(iterCount, iRow, 0) = ""
                    For iCol = 1 To var - 1
                        ziter_display(iterCount, iRow, iCol + colOffset) = format1d(dlp(0, iCol))
                    Next
                Case nrows + 1
                    ziter_display(iterCount, iRow, 1) = "zj"
                    ziter_display(iterCount, iRow, 0) = ""
                    ziter_display(iterCount, iRow, 2) = format1d(-dlp(0, var))
                    For iCol = 1 To var - 1
                        ziter_display(iterCount, iRow, iCol + colOffset) = hFrmt(cjs(iCol) - dlp(0, iCol))
                    Next
                    iCol = var
                    ziter_display(iterCount, iRow, rhsDisplayCol) = format1d(abs(dlp(0, iCol)))
                Case Else
                    ziter_display(iterCount, iRow, 1) = ycn(varBasic(iRow))
                    ziter_display(iterCount, iRow, 0) = hFrmt(cjs(varBasic(iRow)))
                    For iCol = 1 To var - 1
                        ziter_display(iterCount, iRow, iCol + colOffset) = format1d(dlp(iRow, iCol))
                    Next
                    iCol = var
                    ziter_display(iterCount, iRow, rhsDisplayCol) = format1d(dlp(iRow, iCol))
            End Select
        Next
        If displayReturn = 1 Then
            GoTo AfterDisplay
        End If
        Select Case returnPoint
            Case 1
                GoTo Phase1Check
            Case 2
                GoTo Optimal
        End Select
        MsgBox("We should not be here")
        ReDim basisNames(nrows)
        For iRow = 1 To nrows
            basisNames(iRow) = ycn(varBasic(iRow))
        Next
        Exit Sub
' A display error sets displayError, clears the handler and resumes at StoreDisplay, which then
' goes straight to AfterDisplay.
DisplayFailed:
        displayError = -1
        On Error GoTo 0
        Resume StoreDisplay
    End Sub

    ''' <summary>
    ''' Formats a tableau number with a leading space: whole numbers with a group separator (1234
    ''' gives ' 1,234'), values strictly between -1 and 1 with a leading 0 and up to four decimals
    ''' (-0.25 gives ' -0.25'), others with one to four decimals (12.34567 gives ' 12.3457').
    ''' </summary>
    Public Function format1d(x As Double) As String
        Dim result, formatted As String
        If x = Int(x) Then
            formatted = Strings.Format(x, frmt_int)
        ElseIf x < 1 And x > -1 Then
            formatted = Strings.Format(x, frmt_prob4)
        Else
            formatted = Strings.Format(x, frmt_dec4)
        End If
        result = " " & formatted
        Return result
    End Function

    ''' <summary>
    ''' Fills NormalHgt2 with exp(-z²/2), peaking at 1 at index 4000, and NormalCumtab2 with the
    ''' cumulative value below z, for z from 0 to 4 by 0.001 and mirrored to -z. The cumulative
    ''' value is a running trapezoid area scaled by 1/sqr(6.283186), less 0.0002, plus 0.5, rounded
    ''' to four decimals; the mirror slot gets 1 minus it.
    ''' </summary>
    Public Sub computeNormaldist()
        Dim cumProb, rounded As Object
        Dim idx As Integer
        Dim area, total, zValue As Object
        Dim height As Object = 0
        Dim prevHeight As Object
        Dim stepSize As Object = 0.001
        total = 0
        For zValue = 0 To 4 Step stepSize
            prevHeight = height
            height = Math.Exp(-zValue ^ 2 / 2)
            ' Assigning to an Integer rounds 1000 × zValue, so drift from repeatedly adding 0.001
            ' still lands on the nearest slot.
            idx = 1000 * zValue
            NormalHgt2(idx + 4000) = height
            NormalHgt2(0 - idx + 4000) = height
            ' The first trapezoid pairs the height at 0 with a previous height of 0, giving an
            ' area of 0.0005, which the offset and rounding turn into exactly 0.5 at index 4000.
            area = stepSize * (height + prevHeight) / 2
            total = total + area
            cumProb = total / sqr(6.283186) * 1 - 0.0002
            rounded = Int((0.5 + cumProb) * 10000 + 0.5)
            rounded = rounded / 10000
            NormalCumtab2(idx + 4000) = rounded
            NormalCumtab2(0 - idx + 4000) = 1 - rounded
        Next
    End Sub

    ''' <summary>
    ''' Returns the binomial probability of at most c successes in n trials with success probability
    ''' p. It starts from (1 - p)^n for no successes and turns each term into the next by
    ''' multiplying by (n + 1 - k) / k and p / (1 - p). For n 10, p 0.1, c 1: 0.3487 plus 0.3874
    ''' gives 0.7361. With c 0 only the first term is returned.
    ''' </summary>
    Public Function Prob_ACCEPT(p As Double, n As Long, c As Integer) As Double
        Dim k As Object
        Dim result, total As Double
        Dim term As Double = (1 - p) ^ n
        total = term
        If c <> 0 Then
            For k = 1 To c
                term = term * (n + 1 - k) / k
                ' Once a term is 0, as when p is 1, p / (1 - p) is not applied, so no division by
                ' zero occurs.
                If term > 0 Then
                    term = term * p / (1 - p)
                End If
                total += term
            Next
        End If
        result = total
        Return result
    End Function

    ''' <summary>
    ''' Returns word in the case that suits title: lowercase when the trimmed title starts with
    ''' '&lt;' or a lowercase ASCII letter, otherwise capitalized. A capitalized title with a space
    ''' is checked again: the last space found scanning back from three characters before its end
    ''' decides, lowercasing word when the next letter is lowercase. 'Sample problem' gives
    ''' 'solution'; 'Sample Problem' gives 'Solution'.
    ''' </summary>
    Public Function set_firstChar(title As String, word As String) As String
        Dim ch As String
        Dim pos, textLen As Integer
        Dim result As String
        Dim trimmed As String = Trim(title)
        ch = Left(trimmed, 1)
        If ch = "<" Or InStr("abcdefghijklmnopqrstuvwxyz", ch) > 0 Then
            result = LCase(word)
        Else
            ch = Left(word, 1)
            textLen = Len(word)
            result = UCase(ch) & Right(word, textLen - 1)
            pos = InStr(trimmed, " ")
            If pos > 1 Then
                textLen = Len(trimmed)
                For pos = textLen - 3 To 1 Step -1
                    If Mid(trimmed, pos, 1) = " " Then
                        ch = Mid(trimmed, pos + 1, 1)
                        If InStr("abcdefghijklmnopqrstuvwxyz", ch) <= 0 Then
                            Exit For
                        End If
                        result = LCase(word)
                        Exit For
                    End If
                Next
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Computes unit times on a learning curve: unit n takes learn_time1 × n^b with b =
    ''' log(learn_coef) / log 2, so each doubling of n multiplies the time by learn_coef. With 100
    ''' and 0.8, unit 2 takes 80 and unit 4 takes 64. learn_coef must be positive for the logarithm.
    ''' </summary>
    Public Sub LearnCurveCompute()
        Dim exponent, cumulative As Object
        Dim tableRow As Integer
        Dim unitTime, unitNum As Object
        Dim lastUnit As Object = learn_xlast
        Dim stepSize As Object
        ' Up to 1000 units every unit gets a table row; beyond that only every stepSize-th unit
        ' does. For 2500 units stepSize is 3, giving 833 rows for units 3, 6 up to 2499, while the
        ' running total still adds all 2500.
        If lastUnit <= 1000 Then
            learn_nTableRows = lastUnit
            stepSize = 1
        Else
            stepSize = lastUnit \ 1000 + 1
            learn_nTableRows = lastUnit \ stepSize
        End If
        ' The arrays are sized to twice the row count; only rows 1 to learn_nTableRows are filled.
        ReDim temp0(2 * learn_nTableRows)
        ReDim exptemp(2 * learn_nTableRows)
        ReDim cumtemp(2 * learn_nTableRows)
        cumulative = 0
        tableRow = 0
        exponent = Math.Log(learn_coef) / Math.Log(2)
        For unitNum = 1 To lastUnit
            unitTime = learn_time1 * unitNum ^ exponent
            cumulative = cumulative + unitTime
            If unitNum Mod stepSize = 0 Then
                tableRow = tableRow + 1
                temp0(tableRow) = unitNum
                exptemp(tableRow) = unitTime
                cumtemp(tableRow) = cumulative
            End If
        Next
        learnCUm = cumulative
    End Sub

    ''' <summary>
    ''' Shows a fraction as a percentage through hFrmt, so 0.256 with two decimals gives '25.6%'; a
    ''' zero under zero suppression gives just '%'.
    ''' </summary>
    Public Function probform(x As Object) As String
        Dim result As String = hFrmt(100 * x) & "%"
        Return result
    End Function

    ''' <summary>
    ''' Makes every column read-only and right-aligns all but the first, then titles the grid's
    ''' window with the problem title plus 'solution' cased by set_firstChar. The grid's parent must
    ''' be an outputWindow.
    ''' </summary>
    Public Sub ssAllowInput(x As DataGridView, Optional allow_type As Integer = 0)
        Dim outWin As outputWindow
        Dim col As Integer
        For col = 0 To x.ColumnCount - 1
            x.Columns(col).ReadOnly = True
            If col > 0 Then
                x.Columns(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next
        outWin = x.Parent
        outWin.lblTitle.Text = DrawDeclIOV5.yptitle + " " + set_firstChar(DrawDeclIOV5.yptitle, "solution")
    End Sub

    ''' <summary>
    ''' Double counterpart of hFrmt with three differences: zero is never blanked, values under 1
    ''' always drop the leading 0, and the whole-number tolerance is 10^-nDec rather than
    ''' 10^-(nDec+1). With nDec 2, 3.005 prints as '3' here because its fraction is below 0.01.
    ''' </summary>
    Public Function hFrmtD(xx As Double) As String
        On Error Resume Next
        Dim fmt As String
        Dim nDec As Integer = DrawDeclIOV5.maxDecimal
        Dim absValue As Object = abs(xx)
        If DrawDeclIOV5.fixed Then
            absValue = 1.1
        End If
        If absValue = Fix(absValue) Then
            If DrawDeclIOV5.comma Then
                fmt = frmt_int
            Else
                fmt = "####0"
            End If
        ElseIf absValue > Fix(absValue) And absValue - Fix(absValue + 1 / 10 ^ nDec) < 1 / 10 ^ nDec Then
            If DrawDeclIOV5.comma Then
                fmt = frmt_int
            Else
                fmt = "####0"
            End If
        ElseIf absValue < Fix(absValue) And absValue + 1 - Fix(absValue) < 1 / 10 ^ nDec Then
            If DrawDeclIOV5.comma Then
                fmt = frmt_int
            Else
                fmt = "####0"
            End If
        ElseIf abs(absValue - Fix(absValue)) < 1 / 10 ^ nDec Then
            If DrawDeclIOV5.comma Then
                fmt = frmt_int
            Else
                fmt = "####0"
            End If
        Else
            If abs(xx) < 1 Then
                fmt = ".0"
            ElseIf DrawDeclIOV5.comma Then
                fmt = "####,0.0"
            Else
                fmt = "####0.0"
            End If
            If Not DrawDeclIOV5.fixed Then
                ' When nDec is 0 the negative count raises an error that On Error Resume Next
                ' skips, leaving one decimal place.
                fmt += New String("#"c, nDec - 1)
            Else
                fmt += New String("0"c, nDec - 1)
            End If
        End If
        Return Trim(Strings.Format(xx, fmt))
    End Function

    ''' <summary>
    ''' Returns True on the Win32Windows platform and on Win32NT with major version 3, 4 or 5, and
    ''' False for NT 6 and later; any other platform, such as Unix, also leaves the default False.
    ''' It stores Environment.OSVersion in osInfo as it checks.
    ''' </summary>
    Public Function Hgetversion() As Boolean
        Dim result As Boolean
        osInfo = Environment.OSVersion
        With osInfo
            Select Case .Platform
                Case PlatformID.Win32Windows
                    result = True
                Case PlatformID.Win32NT
                    Select Case .Version.Major
                        Case 3, 4, 5
                            result = True
                        Case Else
                            result = False
                    End Select
            End Select
        End With
        Return result
    End Function
End Module
