// Stand-in for EntityFramework.Extended's batch extensions (namespace EntityFramework.Extensions):
// Update and Delete of all rows a query selects, on top of EntityFramework 6 (the rows are
// loaded into the query's context, changed or removed, and saved at once).
using System;
using System.Collections.Generic;
using System.Data.Entity;
using System.Data.Entity.Core.Objects;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Threading.Tasks;

namespace EntityFramework.Extensions
{
    public static class BatchExtensions
    {
        /// <summary>Sets the members the expression names on every row of the query.</summary>
        public static int Update<TEntity>(this IQueryable<TEntity> source, Expression<Func<TEntity, TEntity>> updateExpression) where TEntity : class
        {
            var items = source.ToList();
            Apply(items, updateExpression);
            GetContext(source).SaveChanges();
            return items.Count;
        }

        public static async Task<int> UpdateAsync<TEntity>(this IQueryable<TEntity> source, Expression<Func<TEntity, TEntity>> updateExpression) where TEntity : class
        {
            var items = await source.ToListAsync();
            Apply(items, updateExpression);
            await GetContext(source).SaveChangesAsync();
            return items.Count;
        }

        public static async Task<int> DeleteAsync<TEntity>(this IQueryable<TEntity> source) where TEntity : class
        {
            var items = await source.ToListAsync();
            var context = GetContext(source);
            foreach (var item in items)
                context.DeleteObject(item);
            await context.SaveChangesAsync();
            return items.Count;
        }

        private static void Apply<TEntity>(List<TEntity> items, Expression<Func<TEntity, TEntity>> updateExpression)
        {
            var init = (MemberInitExpression)updateExpression.Body;
            var parameter = updateExpression.Parameters[0];
            var setters = init.Bindings.Cast<MemberAssignment>().Select(b => new
            {
                Property = (PropertyInfo)b.Member,
                Value = Expression.Lambda<Func<TEntity, object>>(Expression.Convert(b.Expression, typeof(object)), parameter).Compile()
            }).ToList();
            foreach (var item in items)
                foreach (var setter in setters)
                    setter.Property.SetValue(item, setter.Value(item));
        }

        /// <summary>The ObjectContext behind a query of a DbSet (DbQuery.InternalQuery.ObjectQuery).</summary>
        private static ObjectContext GetContext(IQueryable query)
        {
            const BindingFlags flags = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance;
            var internalQuery = query.GetType().GetProperty("InternalQuery", flags).GetValue(query);
            var objectQuery = (ObjectQuery)internalQuery.GetType().GetProperty("ObjectQuery", flags).GetValue(internalQuery);
            return objectQuery.Context;
        }
    }
}
