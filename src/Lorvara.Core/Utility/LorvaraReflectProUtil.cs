using System;
using System.Linq.Expressions;
using System.Reflection;

namespace Lorvara.Core.Utility
{
    /// <summary>
    /// Helpers that turn lambda expressions into member names, so names are not hard-coded as
    /// strings.
    /// </summary>
    public static class LorvaraReflectProUtil
    {
        #region Properties

        /// <summary>
        /// Gets the property name. e.g. "MyProject.Core.Utility.SomeClass.SomeProperty"
        /// </summary>
        /// <typeparam name="TObject"></typeparam>
        /// <param name="propertyRefExpr">property reference expression, mostly is a lambda expression with
        /// its body part is a MemberExpression. For example: "() => object.MemberName</param>
        /// <returns></returns>
        public static string GetProName<TObject>(Expression<Func<TObject, object>> propertyRefExpr)
        {
            // A null lambda fails on .Body with NullReferenceException before the core null check
            // is reached.
            return GetPropertyNameCore(propertyRefExpr.Body, false);
        }

        /// <summary>
        /// Gets the property short name. e.g. "Core"
        /// </summary>
        /// <typeparam name="TObject"></typeparam>
        /// <param name="propertyRefExpr">property reference expression, mostly is a lambda expression with
        /// its body part is a MemberExpression. For example: "() => object.MemberName</param>
        /// <returns></returns>
        public static string GetProShortName<TObject>(Expression<Func<TObject, object>> propertyRefExpr)
        {
            return GetPropertyNameCore(propertyRefExpr.Body, true);
        }

        /// <summary>
        /// With shortName, any member gives its bare name, fields included. Otherwise only a
        /// property gives the name, in the form "Namespace.DeclaringType.Property".
        /// </summary>
        private static string GetPropertyNameCore(Expression propertyRefExpr, bool shortName)
        {
            if (propertyRefExpr == null)
            {
                throw new ArgumentNullException("propertyRefExpr", "propertyRefExpr is null.");
            }

            // A value-type property returned as object is wrapped in a Convert node. For example,
            // x => x.Count becomes Convert(x.Count), so the member sits in the operand.
            MemberExpression memberExpr = propertyRefExpr as MemberExpression;
            if (memberExpr == null)
            {
                UnaryExpression unaryExpr = propertyRefExpr as UnaryExpression;
                if (unaryExpr != null)
                {
                    if (unaryExpr.NodeType == ExpressionType.Convert)
                    {
                        memberExpr = unaryExpr.Operand as MemberExpression;
                    }
                }
            }

            // Both operands are evaluated here; this has no effect on the result.
            if(memberExpr != null & shortName)
            {
                return memberExpr.Member.Name;
            }

            // Without shortName, a field reference falls through to the ArgumentException.
            if (memberExpr != null && memberExpr.Member.MemberType == MemberTypes.Property)
            {
                // Type.FullName puts '+' between an outer class and a nested class, e.g.
                // "Ns.Outer+Inner.Prop".
                return memberExpr.Member.DeclaringType.FullName + "." + memberExpr.Member.Name;
            }

            throw new ArgumentException("No property reference expression was found.", "propertyRefExpr");
        }

        /// <summary>
        /// Gets name in form of: 'NAMESPACE.CLASS.MEMBERNAME'
        /// </summary>
        /// <param name="member">target memberinfo object</param>
        /// <returns></returns>
        public static string GetName(MemberInfo member)
        {
            return member.DeclaringType.FullName + "." + member.Name;
        }
        #endregion

        #region Methods

        /// <summary>
        /// Gets the full name of the method of the given method reference expression.
        /// </summary>
        /// <param name="methodRefExp">method reference expression, mostly is a lambda expression with
        /// its body part is a MethodCallExpression or UnaryExpression which consists a MethodCallExpression operand.
        /// For example: "() => object.MethodName(arg1) or () => (Action)obj.MethodWithReturnA"</param>
        /// <returns></returns>
        public static string GetMethodName(Expression methodRefExp)
        {
            // Pass the body of the lambda, not the lambda itself. A LambdaExpression is neither a
            // call nor a Convert, so it throws.
            return GetMethodNameCore(methodRefExp);
        }

        /// <summary>
        /// Gets the method name of the given method with one param and void return.
        /// </summary>
        /// <typeparam name="TObject"></typeparam>
        /// <typeparam name="T"></typeparam>
        /// <param name="methodRefExp">method reference expression, mostly is a lambda expression with
        /// its body part is a MethodCallExpression or UnaryExpression which consists a MethodCallExpression operand.
        /// For example: "() => (Action<T>)object.MethodName"</param>
        /// <returns></returns>
        public static string GetMethodNameWithOneParamAndVoidReturn<TObject, T>(Expression<Func<TObject, Action<T>>> methodRefExp)
        {
            return GetMethodNameCore(methodRefExp.Body);
        }

        /// <summary>
        /// Gets the method name of the given method with void return.
        /// </summary>
        /// <typeparam name="TObject"></typeparam>
        /// <param name="methodRefExp">method reference expression, mostly is a lambda expression with
        /// its body part is a MethodCallExpression or UnaryExpression which consists a MethodCallExpression operand.
        /// For example: "() => (Action)object.MethodName"</param>
        /// <returns></returns>
        public static string GetMethodNameWithVoidReturn<TObject>(Expression<Func<TObject, Action>> methodRefExp)
        {
            return GetMethodNameCore(methodRefExp.Body);
        }
        #endregion   
   
        #region Extensions

        /// <summary>
        /// Gets the property name. e.g. "MyProject.Core.SomeNamespace.SomeClass.Name"
        /// </summary>
        /// <typeparam name="TObject"></typeparam>
        /// <param name="type">the target type</param>
        /// <param name="propertyRefExpr">property reference expression, mostly is a lambda expression with
        /// its body part is a MemberExpression. For example: "() => object.MemberName</param>
        /// <returns></returns>
        public static string GetPropertyName<TObject>(this TObject type, Expression<Func<TObject, object>> propertyRefExpr)
        {
            // The instance is ignored; it only lets the compiler infer TObject.
            return LorvaraReflectProUtil.GetPropertyNameCore(propertyRefExpr.Body, false);
        }
        #endregion  

        #region Private methods

        /// <summary>
        /// Accepts either a direct call, whose arguments are ignored, or a delegate cast of a
        /// method group.
        /// </summary>
        private static string GetMethodNameCore(Expression methodRefExp)
        {
            if (methodRefExp == null)
            {
                throw new ArgumentNullException("methodRefExp", "methodRefExp is null.");
            }

            MethodCallExpression methodCallExp = methodRefExp as MethodCallExpression;
            if (methodCallExp == null)
            {
                UnaryExpression unaryExp = methodRefExp as UnaryExpression;
                if (unaryExp != null)
                {
                    if (unaryExp.NodeType == ExpressionType.Convert)
                    {
                        // The cast form must wrap a call whose third argument is a constant
                        // MethodInfo. Any other shape throws InvalidCastException or
                        // ArgumentOutOfRangeException here, not the ArgumentException below.
                        methodCallExp = (MethodCallExpression)unaryExp.Operand;

                        MethodInfo methodInfo = (MethodInfo)((ConstantExpression)methodCallExp.Arguments[2]).Value;

                        if (methodInfo != null && methodInfo.MemberType == MemberTypes.Method)
                        {
                            // This uses Namespace plus Name rather than FullName, so a nested
                            // class loses its outer class name, unlike a direct call.
                            return methodInfo.DeclaringType.Namespace + "." + methodInfo.DeclaringType.Name + "." + methodInfo.Name;
                        }
                    }
                }
            }
            else if (methodCallExp.Method.MemberType == MemberTypes.Method)
            {
                return methodCallExp.Method.DeclaringType.FullName + "." + methodCallExp.Method.Name;
            }

            throw new ArgumentException("No method reference expression was found.", "methodRefExp");
        }
        #endregion
    }
}
