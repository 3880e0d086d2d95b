using System;
using System.Globalization;
using Flee.PublicTypes;

// Evaluates Module.Evaluate (the compiled form of "Area > 6") for the Area given on the command line.
internal static class Program
{
    private static int Main(string[] args)
    {
        if (args.Length != 1)
        {
            Console.Error.WriteLine("usage: part001.Example AREA");
            return 2;
        }
        var context = new ExpressionContext();
        context.Variables["Area"] = float.Parse(args[0], CultureInfo.InvariantCulture);
        Console.WriteLine(Module.Evaluate(null, context, context.Variables));
        return 0;
    }
}
