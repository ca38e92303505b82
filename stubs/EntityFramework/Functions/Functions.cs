// Stand-in for EntityFramework.Functions: stored procedures declared on a DbContext's methods
// with [Function], called through this.ObjectContext().ExecuteFunction(name, parameters) on top
// of EntityFramework 6 (one EXEC through the context's connection and transaction; the
// ObjectParameter arguments of the declared method are the procedure's output parameters).
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Data;
using System.Data.Entity;
using System.Data.Entity.Core.Objects;
using System.Data.Entity.ModelConfiguration.Conventions;
using System.Linq;
using System.Reflection;

namespace EntityFramework.Functions
{
    /// <summary>
    /// Only StoredProcedure is declared here, and only stored procedures are run; the library's
    /// FunctionType has further kinds of function.
    /// </summary>
    public enum FunctionType
    {
        StoredProcedure
    }

    [AttributeUsage(AttributeTargets.Method)]
    public class FunctionAttribute : Attribute
    {
        public FunctionAttribute(FunctionType type, string functionName)
        {
            Type = type;
            FunctionName = functionName;
        }

        public FunctionType Type { get; }
        public string FunctionName { get; }
        public string Schema { get; set; }
    }

    [AttributeUsage(AttributeTargets.Parameter | AttributeTargets.ReturnValue)]
    public class ParameterAttribute : Attribute
    {
        public string DbType { get; set; }
        public Type ClrType { get; set; }
    }

    /// <summary>Registers the [Function] methods of TContext.</summary>
    public class FunctionConvention<TContext> : Convention where TContext : DbContext
    {
        public FunctionConvention()
        {
            FunctionContext.Register(typeof(TContext));
        }
    }

    public static class FunctionExtensions
    {
        public static FunctionContext ObjectContext(this DbContext context)
        {
            return new FunctionContext(context);
        }
    }

    public class FunctionContext
    {
        private class Function
        {
            public string Schema;
            public HashSet<string> Outputs;
        }

        private static readonly ConcurrentDictionary<string, Function> Functions = new ConcurrentDictionary<string, Function>();
        private readonly DbContext _context;

        internal FunctionContext(DbContext context)
        {
            _context = context;
        }

        internal static void Register(Type contextType)
        {
            foreach (var method in contextType.GetMethods(BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance))
            {
                var attribute = method.GetCustomAttribute<FunctionAttribute>();
                if (attribute == null) continue;
                Functions[attribute.FunctionName] = new Function
                {
                    Schema = attribute.Schema,
                    Outputs = new HashSet<string>(method.GetParameters().Where(p => p.ParameterType == typeof(ObjectParameter)).Select(p => p.Name))
                };
            }
        }

        /// <summary>Runs the procedure and returns the number of rows it changed.</summary>
        public int ExecuteFunction(string functionName, params ObjectParameter[] parameters)
        {
            // A name that no FunctionConvention registered still runs here, as [name] with every
            // parameter input only, whereas EntityFramework 6's ObjectContext.ExecuteFunction
            // throws for a function that is not in the model.
            Functions.TryGetValue(functionName, out var function);
            var outputs = function?.Outputs ?? new HashSet<string>();
            var name = string.IsNullOrEmpty(function?.Schema) ? "[" + functionName + "]" : "[" + function.Schema + "].[" + functionName + "]";
            var command = _context.Database.Connection.CreateCommand();
            var dbParameters = parameters.Select(p =>
            {
                var dbParameter = command.CreateParameter();
                dbParameter.ParameterName = "@" + p.Name;
                // Types other than int, bool, DateTime, long and decimal, or their nullables, are
                // sent as String in this stub, while EntityFramework takes each parameter's type
                // from the model.
                dbParameter.DbType = DbTypeOf(p.ParameterType);
                dbParameter.Value = p.Value ?? DBNull.Value;
                if (outputs.Contains(p.Name))
                    dbParameter.Direction = ParameterDirection.InputOutput;
                return dbParameter;
            }).ToArray();
            var sql = "EXEC " + name + " " + string.Join(", ", dbParameters.Select(p =>
                p.ParameterName + " = " + p.ParameterName + (p.Direction == ParameterDirection.InputOutput ? " OUTPUT" : "")));
            var result = _context.Database.ExecuteSqlCommand(sql, dbParameters.Cast<object>().ToArray());
            for (var i = 0; i < parameters.Length; i++)
                if (dbParameters[i].Direction == ParameterDirection.InputOutput)
                    parameters[i].Value = dbParameters[i].Value;
            return result;
        }

        private static DbType DbTypeOf(Type type)
        {
            type = Nullable.GetUnderlyingType(type) ?? type;
            if (type == typeof(int)) return DbType.Int32;
            if (type == typeof(bool)) return DbType.Boolean;
            if (type == typeof(DateTime)) return DbType.DateTime;
            if (type == typeof(long)) return DbType.Int64;
            if (type == typeof(decimal)) return DbType.Decimal;
            return DbType.String;
        }
    }
}
