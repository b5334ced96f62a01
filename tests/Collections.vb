' One test class at a time: classes run side by side loaded the program's types on several
' threads at once, which crashed Mono now and then on a cold start.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Tests that share PublicVar's connection and the forms run one at a time.</summary>
<CollectionDefinition("Database", DisableParallelization:=True)>
Public Class DatabaseCollection
End Class
