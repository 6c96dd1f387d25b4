Imports Xunit.Abstractions

<Assembly: TestCollectionOrderer("MelsaTro.Tests.EndLastOrderer", "MelsaTro.Tests")>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Keeps the runner's order but runs the collection named "End" last: its test ends the program
''' (a failed licence check disposes the main window and the shared objects with it).
''' </summary>
Public Class EndLastOrderer
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal testCollections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return testCollections.OrderBy(Function(c) c.DisplayName = "End").ToList()
    End Function
End Class
