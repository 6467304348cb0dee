/*
 * Builds a name string from a lambda's expression tree. A member access gives the declaring type's
 * full name plus the member name, and a method call gives namespace, type name and method name;
 * of<T>() gives just the type's name.
 */
using System;
using System.Linq.Expressions;

namespace Lorvara.Core.Utility
{
    public static class LorvaraReflect
    {
        static string GetMemberName(Expression expression)
        {
            switch (expression.NodeType)
            {
                case ExpressionType.MemberAccess:
                    var memberExpression = (MemberExpression)expression;

                    // A static member has no instance expression, so it yields an empty string.
                    if (memberExpression.Expression == null)
                        return "";
                    // The instance expression is walked only for this check, but an inner node of
                    // an unsupported kind still makes the call throw.
                    if (string.IsNullOrEmpty(GetMemberName(memberExpression.Expression)))
                        return memberExpression.Member.DeclaringType.FullName + "." + memberExpression.Member.Name;
                    return memberExpression.Member.DeclaringType.FullName + "." + memberExpression.Member.Name;
                case ExpressionType.Call:
                    var methodCallExpression = (MethodCallExpression)expression;
                    // This uses the type's Name, so nested or generic types read differently from
                    // the FullName used for members.
                    return methodCallExpression.Method.DeclaringType.Namespace + "." + methodCallExpression.Method.DeclaringType.Name + "." + methodCallExpression.Method.Name;
                case ExpressionType.Convert:
                    return GetMemberName(((UnaryExpression)expression).Operand);
                case ExpressionType.Constant:
                case ExpressionType.Parameter:
                    return string.Empty;
                // Any other node, such as an array index or arithmetic, throws.
                default:
                    throw new ArgumentException("The expression is not a member access or method call expression");
            }
        }

        public static string of<T>(Expression<Func<T>> expression)
        {
            return GetMemberName(expression.Body);
        }

        public static string of(Expression<Action> expression)
        {
            return GetMemberName(expression.Body);
        }

        /// <summary>
        /// For example, of&lt;string&gt;() gives "String".
        /// </summary>
        public static string of<T>()
        {
            return typeof(T).Name;
        }
    }
}
