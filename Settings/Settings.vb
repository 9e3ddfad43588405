' Holds the editable options for a kinetic-fitting run, shaped for a property grid by DisplayName,
' Description, Browsable and ReadOnly attributes, and for XML serialization, where XmlIgnore keeps
' the folder paths out of saved files. ProjectSettings turns user input into a trial folder and a
' trial name. Setting TrialPath can open a folder dialog, reuse the folder remembered in
' My.Settings, and derive a TrialName when none is set; the TrialName setter then filters that
' name to letters and digits. GeneralOptimizerSettings chooses optimizer, method and solver, while
' NLLSSettings, IRLSSettings and MCMCSettings carry per-optimizer values and an ini file name.
' Every constructor switches the application culture to en-US, and Option Compare Text makes the
' string = and <> tests here case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO

Public Class ProjectSettings

    Private myWorkingPath As String = ""
    Private myProjectPath As String = ""
    Private myTrialPath As String = ""
    Private m_ProjectName As String = ""
    Private m_TrialName As String = ""
    Private mySwSedSoil As eSwSedSoil = eSwSedSoil.Soil

    Sub New()
        ' Starts Comments as an empty array, so a new instance never hands out Nothing for it.
        Comments = {}
        ' With en-US set, numbers formatted or parsed afterwards on this thread use a period as
        ' the decimal separator.
        Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        ' Reloads the stored user settings so that myLastTrialPath, read by the TrialPath setter,
        ' holds the last saved folder.
        My.Settings.Reload()
    End Sub

    <DisplayName("Working path")>
    <XmlIgnore()> <Browsable(True)> <[ReadOnly](False)>
    <Description("Working path , enter '?' for file dialog")>
    Public Property WorkingPath() As String
        Get
            Return myWorkingPath
        End Get
        Set(ByVal value As String)
            ' An empty entry leaves the working path unchanged.
            If value = "" Then
                Exit Property
            End If

            ' Any '?' in the input opens the folder dialog, seeded with the current working path,
            ' and the typed text itself is discarded.
            If value.Contains("?") Then
                myWorkingPath = GeneralSettings.selectDirectory(WorkingPath, "")
            Else
                myWorkingPath = value
            End If
        End Set
    End Property

    <DisplayName("Project path")>
    <XmlIgnore()> <Browsable(False)> <[ReadOnly](False)>
    <Description("Project path , enter '?' for file dialog")>
    Public Property ProjectPath() As String
        Get
            Return myProjectPath
        End Get
        Set(ByVal value As String)
            myProjectPath = myTrialPath
        End Set
    End Property

    <DisplayName("Trial path")>
    <XmlIgnore()> <Browsable(True)> <[ReadOnly](False)>
    <Description("Trial path , enter '?' for file dialog")>
    Public Property TrialPath() As String
        Get
            Return myTrialPath
        End Get
        Set(ByVal value As String)
            If value = "" Then
                Exit Property
            End If

            ' A '?' opens the dialog seeded with the current trial path and the working path. A
            ' '*' offers the remembered folder; if the user declines or none is stored, the
            ' literal '*' passes on and fails the existence test below.
            If value.Contains("?") Then
                value = GeneralSettings.selectDirectory(TrialPath, WorkingPath)
            ElseIf value = "*" AndAlso My.Settings.myLastTrialPath <> "" Then
                If MsgBox("Use last trial path?" & vbNewLine & My.Settings.myLastTrialPath, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    value = My.Settings.myLastTrialPath
                End If
            End If

            ' An exception from FileInfo or from saving the settings ends the setter silently,
            ' skipping the remaining steps.
            Try
                Dim tempPathData As New FileInfo(value)

                ' Only an existing folder is accepted. Any other value leaves myTrialPath as it
                ' was, with no message.
                If Directory.Exists(value) Then
                    myTrialPath = value
                End If

                ' Persists the current trial path whether or not the new value was accepted.
                My.Settings.myLastTrialPath = myTrialPath
                My.Settings.Save()

                ' With no trial name yet, one is built from the folder's last segment, cut at its
                ' last dot, plus an eight-digit month-day-hour-minute stamp on the 12-hour clock.
                ' For example, C:\runs\Trial_A.v2 gives Trial_A plus the stamp, and the TrialName
                ' setter then drops the underscore.
                If TrialName = "" Then
                    TrialName = Path.GetFileNameWithoutExtension(myTrialPath) & Now.ToString("MMddhhmm")
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property

    <DisplayName("Project name")>
    <Browsable(False)> <[ReadOnly](True)>
    <Description("Project name taken from the path")>
    Public Property ProjectName() As String
        Get
            Return m_ProjectName
        End Get
        Set(ByVal value As String)
            m_ProjectName = m_TrialName
        End Set
    End Property

    <DisplayName("Trial name")>
    <Browsable(True)> <[ReadOnly](True)>
    <Description("Trial name taken from the path")>
    Public Property TrialName() As String
        Get
            Return m_TrialName
        End Get
        Set(ByVal value As String)


            Dim newName As String = ""

            ' Each character outside a-z, A-Z and 0-9 is dropped with its own warning box, so
            ' "Trial 1!" becomes Trial1 after two messages.
            For Each Item As Char In value
                Select Case Item
                    Case "a"c To "z"c
                    Case "A"c To "Z"c
                    Case "0"c To "9"c
                    Case Else
                        MsgBox("Only 'a' to 'z', 'A' to 'Z' and '0' To '9' is allowed", MsgBoxStyle.Exclamation)
                        Continue For
                End Select
                newName &= Item
            Next

            value = newName

            ' FileInfo throws on an empty string, so if the input was empty or every character was
            ' rejected, the previous name is kept.
            Try
                Dim tempPathData As New FileInfo(value)
                m_TrialName = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Nested in ProjectSettings, so code outside this class refers to it as
    ''' ProjectSettings.eSwSedSoil.
    ''' </summary>
    Public Enum eSwSedSoil
        Soil
        SwSed
    End Enum

    <DisplayName("SwSed or Soil kinetics")>
    <[ReadOnly](False)> <Browsable(False)>
    <Description("Surfacewater/Sediment or Soil kinetics" & vbCrLf & " std. = Soil")>
    Public Property SwSedSoil() As eSwSedSoil
        Get
            Return mySwSedSoil
        End Get
        Set(ByVal value As eSwSedSoil)
            mySwSedSoil = value
        End Set
    End Property

    Public Property Comments() As String()

End Class


Public Class GeneralOptimizerSettings

    Sub New()
        Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
    End Sub

    ''' <summary>
    ''' Each DefaultValue in this class matches its initializer, so XmlSerializer leaves a property
    ''' out of the saved XML while it still holds that value.
    ''' </summary>
    <DefaultValue(eOptimizer.IRLS)>
    <DisplayName("Used optimizer")>
    <Description("NLS  = Non linear least square " & vbCrLf &
                 "IRLS = Iteratively reweighted least square" & vbCrLf &
                 "MCMC = Markov Chain Monte Carlo ")>
    Public Property UsedOptimizer As eOptimizer = eOptimizer.IRLS


    Private m_UsedMethod As eMethods = eMethods.LM

    <Description("LM  = Levenberg-Marquardt  (std)" & vbCrLf &
                 "TRR = Trust Region Reflective")>
    <DisplayName("Used method")>
    <DefaultValue(eMethods.LM)>
    Public Property UsedMethod As eMethods
        Get
            Return m_UsedMethod
        End Get
        Set(value As eMethods)
            m_UsedMethod = value
        End Set
    End Property

    <Description("std. = lsoda")>
    <DefaultValue(eSolver.lsoda)>
    <DisplayName("Used solver")>
    Public Property UsedSolver As eSolver = eSolver.lsoda

    <Description("If TRUE, the observed values and the numerical solutions " & vbCrLf &
                 "will be plotted at each stage of the optimisation (not for MCMC)")>
    <DisplayName("Plot")>
    <DefaultValue(True)>
    Public Property plot As Boolean = True

    ''' <summary>
    ''' Has no DefaultValue, so XmlSerializer writes it even when it is empty.
    ''' </summary>
    <DisplayName("Plot title")>
    <Description("The title of the plot (not for MCMC)")>
    Public Property plottitle As String = ""

    <Description("If TRUE, suppress printing out the current" & vbCrLf &
                 "model cost after each improvement, std. = TRUE (not for MCMC)")>
    <DefaultValue(True)>
    <DisplayName("Quiet")>
    Public Property quiet As Boolean = True

    <DisplayName("Error tolerance")>
    <DefaultValue(0.000001)>
    <Description("Absolute error tolerance" & vbCrLf &
                 "Default is 1e-6 (not for MCMC)")>
    Public Property tol As Double = 0.000001

    <DisplayName("Max. no of iterations")>
    <Description("Maximum number of iterations (not for MCMC)")>
    <DefaultValue(100)>
    Public Property maxIter As Integer = 100

End Class

''' <summary>
''' XmlSerializer stores enum members by name, so renaming a member in any of these enums makes
''' previously saved files unreadable.
''' </summary>
Public Enum eMethods
    LM
    TRR
End Enum

Public Enum eOptimizer
    NLLS
    IRLS
    MCMC
End Enum

Public Enum eSolver
    ode45
    lsoda
End Enum


Public Class NLLSSettings

    Sub New()
        ' FunctionName names this optimizer's ini file. Because it is XmlIgnore'd, the constructor
        ' value is what a loaded instance keeps.
        FunctionName = "mkinfit.ini"
        Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
    End Sub

    <XmlIgnore()> <Browsable(False)> <[ReadOnly](True)>
    Public Property FunctionName As String

End Class

Public Class IRLSSettings

    Sub New()
        FunctionName = "IRLSkinfit.ini"
        ' Sets each value to its DefaultValue, so unchanged values are omitted from saved XML and
        ' restored here when a file is loaded.
        tol = 0.001
        maxIter = 10
        Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
    End Sub

    <XmlIgnore()> <Browsable(False)> <[ReadOnly](True)>
    Public Property FunctionName As String

    <DefaultValue(0.001)>
    <Description("Absolute error tolerance" & vbCrLf &
                 "Default is 1e-3")>
    <DisplayName("Error tolerance")>
    Public Property tol As Double

    <Description("Maximum Number of iterations, std.=10")>
    <DefaultValue(10)>
    <DisplayName("Max. no of iterations")>
    Public Property maxIter As Integer

End Class

Public Class MCMCSettings

    Sub New()
        FunctionName = "mcmckinfit.ini"
        ' Uses the same default scheme as IRLSSettings: 50000 iterations, a 10000-sample output
        ' and a 10000-iteration burn-in unless a saved file says otherwise.
        NIter = 50000
        Outputlength = 10000
        Burninlength = 10000
        KeepFiles = True
        Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
    End Sub

    <XmlIgnore()> <Browsable(False)> <[ReadOnly](True)>
    Public Property FunctionName As String

    <DefaultValue(50000)>
    <DisplayName("No of Iterations")>
    <Description("Number of iterations")>
    Public Property NIter As Integer

    <DefaultValue(10000)>
    <DisplayName("Output length")>
    <Description("the length of the output MCMC samples")>
    Public Property Outputlength As Integer

    <Description("Number of initial iterations to be removed from output" + vbCrLf +
                 "Default = 10000")>
    <DefaultValue(10000)>
    <DisplayName("Burn-in length")>
    Public Property Burninlength As Integer

    <Description("Keep rawdata from MCMC samples")>
    <DefaultValue(True)>
    <DisplayName("Keep Files")>
    Public Property KeepFiles As Boolean

End Class
