' The tests reach the Friend calculation modules (matematica: analytic reserve, characteristic curve).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("ralnoNor.Tests")>
