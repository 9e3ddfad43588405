' Holds one compartment's residue time series as parallel arrays of time points, residue strings
' and weight strings, and renders them as a ZedGraph point list and as three aligned R vector
' assignments. Samples arrive through add, which checks each value as a number before keeping it.
' Weights can be replaced either by inverse residues rounded to Digits or by one group value
' repeated for every sample. InverseWeights, Digits and GroupWeights share a flag that decides
' whether a later change to Digits recomputes the weights.
Option Compare Text

Public Class CompartmentResidueData
    Public Sub New()
        ' Setting the en-US culture makes Decimal.Parse, Double.Parse and CStr use "." as the
        ' decimal separator, so "1.5" parses and prints the same on any machine.
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
    End Sub

    Public Sub New(ByVal NameFromFile As String)
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Me.NameFromFile = NameFromFile
        ' Going through the property setter, not the field, filters the file name to at most ten
        ' letters and digits.
        CompartmentName = NameFromFile
    End Sub

    <System.ComponentModel.ReadOnly(True)>
    Public Property NameFromFile As String

    Dim m_CompartmentName As String = ""
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Browsable(False)>
    Public Property CompartmentName As String
        Get
            Return m_CompartmentName
        End Get
        Set(ByVal value As String)
            ' Keeps only ASCII letters and digits and stops once ten are collected, so "Soil
            ' layer-1 (top)" becomes "Soillayer1".
            Dim c As Char
            Dim myCompartmentName As String = ""
            For Each c In value
                If (c >= "a"c AndAlso c <= "z"c) _
                OrElse (c >= "A"c AndAlso c <= "Z"c) _
                OrElse (c >= "0"c AndAlso c <= "9"c) Then

                    myCompartmentName = myCompartmentName & c
                    If myCompartmentName.Length > 9 Then
                        Exit For
                    End If
                End If
            Next
            m_CompartmentName = myCompartmentName
        End Set
    End Property

    ''' <summary>
    ''' Appends one sample by rebuilding all three arrays. The arrays are replaced only after both
    ''' the residue and the weight pass their checks, so a failed parse leaves the stored series
    ''' unchanged.
    ''' </summary>
    Public Sub add(ByVal TimePoint As Decimal, ByVal _
ResidueData As String, _
ByVal Weight As String)
        Dim times As New List(Of Decimal)
        Dim residues As New List(Of String)
        Dim myweights As New List(Of String)

        ' The existing arrays are copied only when ResidueData already has entries.
        If Not Me.ResidueData.Length = 0 Then
            times.AddRange(TimePoints)
            residues.AddRange(Me.ResidueData)
            myweights.AddRange(Weights)
        End If

        times.Add(TimePoint)

        Try
            ' Both "nan" and "na", in any case, are stored as "NA".
            If ResidueData.ToLower = "nan" Then
                residues.Add("NA")
            ElseIf ResidueData.ToLower = "na" Then
                residues.Add("NA")
            Else
                ' The parse only validates the text. The original string is stored, so its
                ' formatting is kept for the R output.
                Decimal.Parse(ResidueData)
                residues.Add(ResidueData)
            End If

            If Weight.ToLower = "nan" Then
                myweights.Add("NA")
            ElseIf Weight.ToLower = "na" Then
                myweights.Add("NA")
            Else
                Decimal.Parse(Weight)
                myweights.Add(Weight)
            End If
            Weights = myweights.ToArray
            TimePoints = times.ToArray
            Me.ResidueData = residues.ToArray
        Catch ex As Exception
            MsgBox("Can't parse '" & ResidueData & "'" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.ReadOnly(True)>
    <System.Xml.Serialization.XmlIgnore()>
    Public Property ZEDGraphPointList As ZedGraph.PointPairList
        Get
            ' A new list is built on every read, and the setter discards its value. Samples whose
            ' residue does not parse as a Double, such as "NA", are skipped by the empty Catch, so
            ' the plot can have fewer points than TimePoints.
            Dim mylist = New ZedGraph.PointPairList()
            For sampl = 0 To TimePoints.Length - 1
                Try
                    'ZedGraph expects double values, so the decimal time point is converted
                    mylist.Add(Convert.ToDouble(TimePoints(sampl)), Double.Parse(ResidueData(sampl)))
                Catch ex As Exception
                End Try
            Next
            Return mylist
        End Get
        Set(ByVal value As ZedGraph.PointPairList)
        End Set
    End Property

    Dim m_TimePoints() As Decimal = New Decimal() {}
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("Measurement times in" & vbNewLine & "days after 1st measurement, decimal")>
    <System.ComponentModel.DisplayName("Measurement times")>
    Public Property TimePoints() As Decimal()
        Get
            Return m_TimePoints
        End Get
        Set(ByVal value As Decimal())
            m_TimePoints = value
        End Set
    End Property

    Dim m_ResidueData() As String = New String() {}
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("")>
    <System.ComponentModel.DisplayName("Residue data")>
    Public Property ResidueData As String()
        Get
            Return m_ResidueData
        End Get
        Set(value As String())
            m_ResidueData = value
        End Set
    End Property

    Dim m_Weights() As String = New String() {}
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("")>
    Public Property Weights As String()
        Get
            Return m_Weights
        End Get
        Set(value As String())
            m_Weights = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Description("ScriptOut as String()")>
    <System.ComponentModel.DisplayName("R-Script")>
    <System.Xml.Serialization.XmlIgnore()>
    Public Property ScriptOut As String()
        Get
            ' Produces three lines of R vector assignments. Every entry in all three vectors is
            ' left-padded to the longest string found in any of them, so the columns line up. For
            ' example, with times 0, 7 and 14.5, maxlen is 4 and the first line reads "   time =
            ' c(   0,    7, 14.5),".
            Dim ScriptOut_lst As New List(Of String)
            Dim colsep As Integer = 6

            Dim PointsLine As String = ""
            Dim residueDataLine As String = ""
            Dim weightLine As String = ""
            Dim maxlen As Integer = 0

            If InverseWeights AndAlso Digits + 2 > colsep Then
                colsep = Digits + 2
            End If

            ' Points time
            For samples = 0 To TimePoints.Length - 1
                If CStr(TimePoints(samples)).Length > maxlen Then
                    maxlen = CStr(TimePoints(samples)).Length
                End If
            Next

            ' Recidue data
            For samples = 0 To ResidueData.Length - 1
                If ResidueData(samples).Length > maxlen Then
                    maxlen = ResidueData(samples).Length
                End If
            Next

            ' Weights
            For samples = 0 To Weights.Length - 1
                If Weights(samples).Length > maxlen Then
                    maxlen = Weights(samples).Length
                End If
            Next

            ScriptOut_lst.Clear()
            For sampl = 0 To TimePoints.Length - 1
                ScriptOut_lst.Add(CStr(TimePoints(sampl)).PadLeft(maxlen))
            Next

            ' The labels "time", "residue" and "weight" are padded with leading spaces to seven
            ' characters, so the "= c(" parts align across the three lines.
            PointsLine = "   time = c(" & Join(ScriptOut_lst.ToArray, ", ") & "),"

            ScriptOut_lst.Clear()
            For sampl = 0 To ResidueData.Length - 1
                ScriptOut_lst.Add(Me.ResidueData(sampl).PadLeft(maxlen))
            Next

            residueDataLine = "residue = c(" & Join(ScriptOut_lst.ToArray, ", ") & "),"

            ScriptOut_lst.Clear()
            For sampl = 0 To Weights.Length - 1
                ScriptOut_lst.Add(Weights(sampl).PadLeft(maxlen))
            Next

            weightLine = " weight = c(" & Join(ScriptOut_lst.ToArray, ", ") & "),"

            ScriptOut_lst.Clear()
            ScriptOut_lst.Add(PointsLine)
            ScriptOut_lst.Add(residueDataLine)
            ScriptOut_lst.Add(weightLine)

            Return ScriptOut_lst.ToArray
        End Get
        Set(ByVal value() As String)
        End Set
    End Property

    Dim m_InverseWeights As Boolean = False
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("")>
    <System.Xml.Serialization.XmlIgnore()>
    Public Property InverseWeights As Boolean
        Get
            Return m_InverseWeights
        End Get
        Set(ByVal value As Boolean)
            ' Assigning False is ignored, so the flag stays True until GroupWeights clears it.
            If Not value Then
                Exit Property
            End If
            Try
                ' Computes the weights first, so the flag is set only if the computation
                ' completes.
                makeinverseWeights()
                m_InverseWeights = value
            Catch ex As Exception

            End Try
            Console.WriteLine("Weights invertet")
        End Set
    End Property
    ''' <summary>
    ''' Replaces Weights with 1/residue, rounded to Digits decimals. With Digits = 5, a residue of
    ''' "3" gives 0.33333 and "4" gives 0.25. "NA", zero, or Digits outside the range 0 to 28 that
    ''' Math.Round accepts for Decimal makes that entry "NaN". The result has one weight per
    ''' residue.
    ''' </summary>
    Public Sub makeinverseWeights()
        Dim Weightslist As New List(Of String)
        For Each value In ResidueData
            Try
                Weightslist.Add(Math.Round(1 / Decimal.Parse(value), Digits))
            Catch ex As Exception
                Weightslist.Add("NaN")
            End Try

        Next
        Weights = Weightslist.ToArray
    End Sub

    Dim m_Digits As Integer = 5
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("")>
    <System.Xml.Serialization.XmlIgnore()>
    Public Property Digits As Integer
        Get
            Return m_Digits
        End Get
        Set(ByVal value As Integer)
            Try
                ' The new value is stored before the recompute, so it stays even if the recompute
                ' fails.
                m_Digits = value
                ' Weights are rebuilt only while the inverse flag is on, which keeps a group
                ' weight from being overwritten.
                If InverseWeights Then
                    makeinverseWeights()
                End If
            Catch ex As Exception

            End Try

        End Set
    End Property

    Dim m_GroupWeights As String = "1"
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("")>
    <System.Xml.Serialization.XmlIgnore()>
    Public Property GroupWeights As String
        Get
            Return m_GroupWeights
        End Get
        Set(ByVal value As String)
            Try
                ' Fills every weight with the given string, then clears the inverse flag so that
                ' later changes to Digits leave these weights alone.
                makegroupWeights(value)
                m_InverseWeights = False
                m_GroupWeights = value
                Console.WriteLine("GroupWeights set to " & m_GroupWeights)
            Catch ex As Exception

            End Try

        End Set
    End Property

    ''' <summary>
    ''' Writes one copy of the given string per residue, so Weights ends up the same length as
    ''' ResidueData. The string is not checked as a number.
    ''' </summary>
    Public Sub makegroupWeights(ByVal myGroupWeight As String)
        Dim Weightslist As New List(Of String)
        Try
            For Each value In ResidueData
                Weightslist.Add(myGroupWeight)
            Next
            Weights = Weightslist.ToArray
        Catch ex As Exception
            MsgBox("Can't assign group weight '" & myGroupWeight & "'" & vbNewLine &
            ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
