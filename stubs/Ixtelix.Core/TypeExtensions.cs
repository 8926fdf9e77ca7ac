// Stand-in for the vendor's core library: copies the values of same-named properties from one object to another.
using System.Linq;
using System.Reflection;

namespace Ixtelix.Core
{
    public static class TypeExtensions
    {
        /// <summary>
        /// Every public readable property of <paramref name="source"/> whose name the target has as a public
        /// writable property of a fitting type is copied. Indexers are skipped; where a name is declared more
        /// than once (hidden with new/Overloads) the most derived declaration counts on both sides.
        /// </summary>
        public static void CopyPropertyValues<T>(this T source, object target)
        {
            if (source == null || target == null) return;
            var targetProps = Properties(target).Where(p => p.GetSetMethod() != null).ToDictionary(p => p.Name);
            foreach (var sp in Properties(source).Where(p => p.GetGetMethod() != null))
            {
                if (targetProps.TryGetValue(sp.Name, out var tp) && tp.PropertyType.IsAssignableFrom(sp.PropertyType))
                    tp.SetValue(target, sp.GetValue(source, null), null);
            }
        }

        private static PropertyInfo[] Properties(object obj)
        {
            return obj.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Where(p => p.GetIndexParameters().Length == 0)
                .GroupBy(p => p.Name)
                .Select(g => g.OrderByDescending(p => Depth(p.DeclaringType)).First())
                .ToArray();
        }

        private static int Depth(System.Type t)
        {
            int d = 0;
            for (; t != null; t = t.BaseType) d++;
            return d;
        }
    }
}
