Partial Module Optimization_Mod

    ' Work arrays of the particle swarm and genetic optimizers, zero-based as the optimization
    ' library indexes them.
    Private X_Ref() As Integer           ' cross reference of design variables, reset before each call
    Private X_User() As Double           ' design variable values of each candidate
    Private IPRM_GA() As Integer         ' integer parameters of the optimizer
    Private RPRM_GA() As Double          ' real parameters of the optimizer
    Private X_Generated() As Double
    Private X_Objectives() As Double
    Private DiscreteSetArray() As Double ' values of the discrete design variable sets
    Private NumObjectives As Integer
    ' Pareto front returned by the genetic optimizer: n- holds counts, d- values.
    Private valnParetoArray() As Integer
    Private valdParetoDvars() As Double
    Private valdParetoWorstCons() As Double
    Private valdParetoObjs() As Double

    ''' <summary>Initial cost of the design before sizing, kept to report the cost limit against it.</summary>
    Friend OriginalDesignInitalCost As Double

End Module
