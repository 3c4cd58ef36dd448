' BasicData and InputData reference this library; their files only import its namespaces
' (StarterGrid.StarterGridView, GridEvents, clsGlobalGrid) and use none of their members,
' so it holds no types.
<Assembly: System.Reflection.AssemblyTitle("StarterGrid")>
<Assembly: System.Reflection.AssemblyDescription("Grid start-up helpers of the Amlak program")>
