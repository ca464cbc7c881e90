using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("DraleRen.Tests")]
