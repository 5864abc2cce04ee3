' The program's forms share one connection and My.Settings: the tests that use them run one at a time.
<CollectionDefinition("forms", DisableParallelization:=True)>
Public Class FormsCollection
End Class
