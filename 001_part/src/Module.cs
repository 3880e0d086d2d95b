/*
 * Returns true only when the Flee variable "Area" holds a float greater than six.
 */
using Flee.PublicTypes;

internal class Module
{
    public static bool Evaluate(object owner, ExpressionContext context, VariableCollection variables)
    {
        return variables.GetVariableValueInternal<float>("Area") > 6f;
    }
}
