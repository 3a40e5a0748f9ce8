' Builds in-memory sample data for the parametric code. GenerateTestManager puts a Manager through
' adds, a rename, a delete and a swap, then calls GenerateTestStudy to overwrite one entry in its
' Studies list. GenerateTestStudy fills a Study with three independent collections and three
' dependent parameters. Each call creates a new Manager or Study.
Namespace Parametric
Friend Class Test
    Friend Shared Function GenerateTestManager() As Manager
        Dim Manager = New Manager
        Manager.AddAndSelectNewStudy("Test Study 1")
        Manager.AddAndSelectNewStudy("Test Study 2")
        Manager.AddAndSelectNewStudy("Test Study 3")
        ' Selection is moved back to index 1 before the rename, so the rename goes through
        ' SelectedStudy to the study at that position rather than the one just added.
        Manager.SelectedStudyIndex = 1
        Manager.SelectedStudy.Name = "Test Study 2 (renamed)"
        Manager.AddAndSelectNewStudy("Test Study 4")
        Manager.SelectedStudyIndex = 2
        Manager.DeleteSelectedStudy()
        ' Four adds and one delete leave three studies here if each add and delete changes the
        ' count by one, so index 2 is the highest valid index for the swap.
        Manager.SwapStudies(0, 2)
        ' The collection returned here is passed straight back so the new parameter lands in that
        ' collection of the same selected study.
        Dim c = Manager.SelectedStudy.AddNewEmptyIndependentCollection("Test Independent 1")
        Manager.SelectedStudy.AddNewParameterToCollection(c, "New Child 1")
        Manager.SelectedStudyIndex = 1
        ' The list slot is assigned directly instead of adding a study, so the number of studies
        ' and the selected index of 1 both stay the same.
        Manager.Studies(Manager.SelectedStudyIndex) = GenerateTestStudy()
        Return Manager
    End Function
    Friend Shared Function GenerateTestStudy() As Study
        ' The three valves share Count = 5 and the LinearStartStopCount type, and each StopAt is
        ' ten times its StartAt.
        Dim ValveJ20CvLinear5 = New ParamIndependent("Valve J20 Cv 10-100") With {
            .APIParameter = New APIParameter With {.ObjectType = AFTAPIParameters.APIParamObj.JunctionValveInput, .ObjectTag = 20, .ParameterId = 0},
            .Distribution = New Distribution() With {.DistributionType = Distribution.Distributions.LinearStartStopCount, .StartAt = 10, .StopAt = 100, .Count = 5}}
        Dim ValveJ21CvLinear5 = New ParamIndependent("Valve J21 Cv 20-200") With {
            .APIParameter = New APIParameter With {.ObjectType = AFTAPIParameters.APIParamObj.JunctionValveInput, .ObjectTag = 21, .ParameterId = 0},
            .Distribution = New Distribution() With {.DistributionType = Distribution.Distributions.LinearStartStopCount, .StartAt = 20, .StopAt = 200, .Count = 5}}
        Dim ValveJ22CvLinear5 = New ParamIndependent("Valve J22 Cv 30-300") With {
            .APIParameter = New APIParameter With {.ObjectType = AFTAPIParameters.APIParamObj.JunctionValveInput, .ObjectTag = 22, .ParameterId = 0},
            .Distribution = New Distribution() With {.DistributionType = Distribution.Distributions.LinearStartStopCount, .StartAt = 30, .StopAt = 300, .Count = 5}}
        Dim Collection1 = New ParamIndependentCollection() With {.Name = "Valve Positions (count = 5)"}
        Collection1.Children.Add(ValveJ20CvLinear5)
        Collection1.Children.Add(ValveJ21CvLinear5)
        Collection1.Children.Add(ValveJ22CvLinear5)

        ' This uses PipeInput with ObjectTag 22, the same tag number as valve J22 but under a
        ' different object type.
        Dim Pipe1Length = New ParamIndependent("Pipe 1") With {
            .APIParameter = New APIParameter With {.ObjectType = AFTAPIParameters.APIParamObj.PipeInput, .ObjectTag = 22, .ParameterId = 0},
            .Distribution = New Distribution() With {.DistributionType = Distribution.Distributions.LinearStartStopCount, .StartAt = 100, .StopAt = 200, .Count = 6}}
        ' This is built with the parameterless constructor, so unlike its siblings it gets no name
        ' string, though its target and range match Pipe 1 exactly.
        Dim Pipe2Length = New ParamIndependent() With {
            .APIParameter = New APIParameter With {.ObjectType = AFTAPIParameters.APIParamObj.PipeInput, .ObjectTag = 22, .ParameterId = 0},
            .Distribution = New Distribution() With {.DistributionType = Distribution.Distributions.LinearStartStopCount, .StartAt = 100, .StopAt = 200, .Count = 6}}
        Dim PipeLengths = New ParamIndependentCollection() With {.Name = "Pipes"}
        PipeLengths.Children.Add(Pipe1Length)
        PipeLengths.Children.Add(Pipe2Length)

        Dim JCTElevIn3 = New ParamIndependent("Elevation In") With {
            .APIParameter = New APIParameter With {.ObjectType = AFTAPIParameters.APIParamObj.JunctionCommonInput, .ObjectTag = 12, .ParameterId = 0},
            .Distribution = New Distribution() With {.DistributionType = Distribution.Distributions.LinearStartStopCount, .StartAt = 12, .StopAt = 24, .Count = 3}}
        ' ShowOnlyFirstChild is set on a collection that holds only one child.
        Dim JCTElevCollection = New ParamIndependentCollection("JCT ELEV") With {.ShowOnlyFirstChild = True}
        JCTElevCollection.Children.Add(JCTElevIn3)

        ' The three dependents differ only in name: each reads PipeOutput ParameterId 10 on
        ' ObjectTag 22.
        Dim Pressure1 = New ParamDependent("Pressure 1") With {.APIParameter = New APIParameter() With {.ObjectType = AFTAPIParameters.APIParamObj.PipeOutput, .ObjectTag = 22, .ParameterId = 10}}
        Dim Pressure2 = New ParamDependent("Pressure 2") With {.APIParameter = New APIParameter() With {.ObjectType = AFTAPIParameters.APIParamObj.PipeOutput, .ObjectTag = 22, .ParameterId = 10}}
        Dim Pressure3 = New ParamDependent("Pressure 3") With {.APIParameter = New APIParameter() With {.ObjectType = AFTAPIParameters.APIParamObj.PipeOutput, .ObjectTag = 22, .ParameterId = 10}}
        ' The run time limit is a number paired with its unit as a plain string.
        Dim Study = New Study With {.RunTimeLimit = 5, .RunTimeLimitUnits = "minutes", .Name = "Test Study"}
        Study.AddCollection(Collection1)
        Study.AddCollection(PipeLengths)
        Study.AddCollection(JCTElevCollection)

        Study.AddDependent(Pressure1)
        Study.AddDependent(Pressure2)
        Study.AddDependent(Pressure3)
        Return Study
    End Function
End Class
End Namespace
