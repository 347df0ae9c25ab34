' Les tests (tests/VELRELIA.Tests/TSTests.vb) mènent les fenêtres de TS par leurs contrôles, déclarés Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VELRELIA.Tests")>
