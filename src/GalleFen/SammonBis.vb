Namespace GalleFen

    ''' <summary>
    ''' Sammon projection: moves each sample's output point so output distances approach the input
    ''' distances, one shuffled pass per UpdateCoordinates call.
    ''' </summary>
    <Serializable()>
    Public NotInheritable Class SammonBis

        ''' <summary>
        ''' Creates new SammonBis orientation generator.
        ''' </summary>
        ''' <param name="inputData">
        ''' Input variables in the problem space. Cannot be a null reference.
        ''' </param>
        ''' <param name="outputDimension">
        ''' Dimension of the output modeled space.
        ''' </param>
        ''' <exception cref="System.ArgumentNullException">
        ''' Thrown when inputData is a null reference or empty.
        ''' </exception>
        Public Sub New(ByVal inputData As Double()(), ByVal outputDimension As Int32)
            ' The default limit is 10000 passes per sample, so 50 samples give 500000 passes.
            Me.New(inputData, outputDimension, inputData.Length *
            CInt(System.Math.Truncate(10000.0)))
        End Sub

        ''' <summary>
        ''' Creates new SammonBis orientation generator with a specified maximum
        ''' and random initial conditions.
        ''' </summary>
        ''' <param name="inputData">
        ''' Input variables in the problem space. Cannot be a null reference.
        ''' </param>
        ''' <param name="outputDimension">
        ''' Dimension of the output modeled space.
        ''' </param>
        ''' <param name="maxIteration">
        ''' Maximum iterations for point re-allocation.
        ''' </param>
        ''' <exception cref="System.ArgumentNullException">
        ''' Thrown when inputData is a null reference or empty.
        ''' </exception>
        Public Sub New(ByVal inputData As Double()(), ByVal outputDimension As Int32,
        ByVal maxIteration As Int32)
            ' An empty array is rejected with the same exception as a null one.
            If inputData Is Nothing OrElse inputData.Length = 0 Then
                Throw New ArgumentNullException("inputData")
            End If
            ' Input must be stored before InitialConditions, which sizes both matrices from
            ' GetSampleCount.
            SetInputData(inputData)
            SetOutputDimension(outputDimension)
            _maxIteration = maxIteration

            'Computes the Distance Matrix and creates random projection for initial state
            InitialConditions()

            'Set up initial conditions
            _indicesI = Enumerable.ToArray(Enumerable.Range(0, Me.GetSampleCount()))
            _indicesJ = New Int32(Me.GetSampleCount() - 1) {}

            ' _indicesJ is a separate copy, so the row and column orders can be shuffled
            ' independently.
            _indicesI.CopyTo(_indicesJ, 0)

        End Sub


        'These are instance variables
        Private _maxIteration As Integer

        Private _lambda As Double = 1

        Private _indicesI As Integer()
        Private _indicesJ As Integer()

        Protected _distanceMatrix As Double()()

        Private m_InputData As Double()()

        Private m_OutputDimension As Int32

        Private m_Projection As Double()()

        Private m_Iteration As Int32


        ''' <summary>
        ''' Gets the input data points in the problem space.
        ''' </summary>
        Public Function GetInputData() As Double()()
            Return m_InputData
        End Function

        Protected Sub SetInputData(ByVal value As Double()())
            m_InputData = value
        End Sub


        ''' <summary>
        ''' Gets the total number of objects to be analyzed, which is indeed
        ''' the number of rows of the input data object.
        ''' </summary>
        Public Function GetSampleCount() As Int32
            Return GetInputData().Length
        End Function

        ''' <summary>
        ''' Gets the dimensions to be projected via Sammon Projection
        ''' </summary>
        Public Function GetOutputDimension() As Int32
            Return m_OutputDimension
        End Function

        Protected Sub SetOutputDimension(ByVal value As Int32)
            m_OutputDimension = value
        End Sub


        Public Function GetProjection() As Double()()
            Return m_Projection
        End Function

        Protected Sub SetProjection(ByVal value As Double()())
            m_Projection = value
        End Sub

        Public Function GetIteration() As Int32
            Return m_Iteration
        End Function

        Protected Sub SetIteration(ByVal value As Int32)
            m_Iteration = value
        End Sub


        ''' <summary>
        ''' Computes the all Projection in a sequential fashion.
        ''' </summary>
        Public Sub Run()
            ' Runs _maxIteration + 1 passes, since both bounds are inclusive.
            For i As Int32 = _maxIteration To 0 Step -1
                UpdateCoordinates()
            Next
        End Sub


        ''' <summary>
        ''' Performs an iteration of the SammonBis orientation.
        ''' </summary>
        ''' <remarks>
        ''' This method can be used to increase control over the number of
        ''' iterations.
        ''' </remarks>
        Public Sub UpdateCoordinates()
            Dim p As Int32
            ' # puntatori di input
            Dim di, dp As Double()
            ' # distanza tra due punti di input
            Dim Delta_pq As Double
            ' # distanza tra due punti di output
            Dim Dpq As Double
            Dim dir As Double
            ' # il punto dell'output (indice di destinazione)
            Dim sq As Double()

            Dim input = _distanceMatrix
            Dim output = GetProjection()

            ' Each pass visits rows and columns in a fresh random order.
            ReportExporter.Int32Shuffle(_indicesI)
            ReportExporter.Int32Shuffle(_indicesJ)

            For p = 0 To _indicesI.Length - 1

                ' # I point in input e output in p
                di = input(_indicesI(p))
                ' dp and sq are rows of the projection itself, so the updates below change it in
                ' place.
                dp = output(_indicesI(p))
                For q = 0 To _indicesJ.Length - 1

                    ' # Check for the same point
                    If _indicesI(p) <> _indicesJ(q) Then

                        '   #Point in output
                        sq = output(_indicesJ(q))

                        '   #Distance in input
                        Delta_pq = di(_indicesJ(q))

                        '   #Distance in output
                        Dpq = ReportExporter.Distance(dp, sq)
                        ' Coincident output points would otherwise divide by zero below.
                        If Dpq = 0 Then
                            Dpq = 0.0000000001 '1e-10
                        End If

                        '   #Correction in distance (Delta in input Differences)
                        dir = _lambda * (Delta_pq - Dpq) / Dpq

                        '   #Update the map
                        For i1 As Int32 = 0 To sq.Length - 1
                            ' Equal and opposite moves keep the pair's midpoint fixed. In one
                            ' dimension with dp=0, sq=1, Delta_pq=3 and lambda=0.5, dir=1 and
                            ' tmp=-1, giving dp=-1, sq=2: distance 3.
                            Dim tmp = dir * (dp(i1) - sq(i1))
                            dp(i1) += tmp
                            sq(i1) -= tmp
                        Next
                    End If
                Next
            Next

            ' The learning rate changes once per full pass, not per pair.
            UpdateLearningRate()

        End Sub

        Private Sub InitialConditions()

            _distanceMatrix = CreateDistanceMatrix()

            Dim randomProjection = New Double(GetSampleCount() - 1)() {}
            SetProjection(randomProjection)

            Dim randomValue As Int32

            For i As Int32 = 0 To randomProjection.Length - 1

                Dim values = New Double(GetOutputDimension() - 1) {}
                randomProjection(i) = values

                Dim maxValue = GetSampleCount()

                For j As Int32 = 0 To values.Length - 1
                    ' Coordinates are whole numbers from 1 to the sample count. Rnd is not
                    ' reseeded here, and two points may start at the same place.
                    randomValue = CInt(Int(maxValue * Rnd() + 1))
                    values(j) = randomValue
                Next
            Next
        End Sub

        ''' <summary>
        ''' Full n-by-n matrix with a zero diagonal, so 1000 samples need a million doubles.
        ''' </summary>
        Private Function CreateDistanceMatrix() As Double()()
            Dim result = New Double(GetSampleCount() - 1)() {}
            Dim tmp = GetInputData()
            For i As Int32 = 0 To result.Length - 1

                Dim values = New Double(GetSampleCount() - 1) {}
                result(i) = values
                Dim p = tmp(i)

                For j As Int32 = 0 To values.Length - 1
                    If j <> i Then
                        values(j) = ReportExporter.Distance(p, tmp(j))
                    Else
                        values(j) = 0.0
                    End If
                Next
            Next
            Return result
        End Function

        Private Sub UpdateLearningRate()
            SetIteration(GetIteration() + 1)

            ' Update the learning rate homotopy
            Dim newLearningRate = CDbl(GetIteration()) / CDbl(_maxIteration)

            ' Decays from 1 to 0.01 over _maxIteration passes. With a limit of 100, lambda is 0.1
            ' after 50 passes and 0.01 after 100. A limit of 0 makes the exponent infinite, so
            ' lambda becomes 0.
            _lambda = System.Math.Pow(0.01, newLearningRate)

            DataTools.LearningRate = _lambda
        End Sub

    End Class

End Namespace
