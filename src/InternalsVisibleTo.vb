<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VPKViewer.Tests")>
