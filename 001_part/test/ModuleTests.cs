/*
 * Checks that Module.Evaluate yields true for an Area of 7 but false for exactly 6, excluding the
 * boundary.
 */
using Flee.PublicTypes;
using Xunit;

public class ModuleTests
{
    [Fact]
    public void EvaluateIsTrueOnlyAboveSix()
    {
        var context = new ExpressionContext();
        context.Variables["Area"] = 7f;
        Assert.True(Module.Evaluate(null, context, context.Variables));
        // The same context is reused, so overwriting Area replaces the earlier 7.
        context.Variables["Area"] = 6f;
        Assert.False(Module.Evaluate(null, context, context.Variables));
    }
}
