/*
 * Static reflection helpers that work on types and objects by name at run time. They check a
 * type's base-class chain against a full type name, call a non-public instance method, read and
 * write properties, and load an assembly to construct one of its types. The methods share no state
 * and need no call order. Lookup failures show up differently: InvokeMethod and CreateInstance
 * return null, while the property helpers throw ArgumentException.
 */
using System;
using System.Reflection;

namespace VALRIVIA.Framework.Util
{
    /// <summary>
    /// リフレクションで、色々な処理を行うクラスです。
    /// </summary>
    public class ReflectionUtils
    {
        /// <summary>
        /// 指定した型の継承要素があるのかチェックを行います。
        /// </summary>
        /// <param name="type">型</param>
        /// <param name="fullName">既定の型</param>
        /// <returns>チェック結果</returns>
        public static bool IsInherited(Type type, string fullName)
        {
            Type targetType = type;
            // The walk starts at the type itself and climbs BaseType until null, so the type's own
            // name also matches, and interfaces are never visited. For a class derived from
            // Exception, "System.Exception" gives true; a null type gives false at once.
            while (targetType != null)
            {
                if (string.Equals(targetType.FullName, fullName))
                {
                    return true;
                }

                targetType = targetType.BaseType;
            }

            return false;
        }

        /// <summary>
        /// オブジェクトのメソッドをインボークします。
        /// </summary>
        /// <param name="name">メソッド名</param>
        /// <param name="value">オブジェクト</param>
        /// <param name="parameters">パラメータ配列</param>
        /// <returns>結果</returns>
        public static object InvokeMethod(string name, object value, object[] parameters)
        {
            // Only non-public instance methods are searched, so a public method of that name is
            // not found. The null returned then cannot be told apart from a method that itself
            // returns null or void.
            MethodInfo methodInfo = value.GetType().GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance);
            if (methodInfo == null)
            {
                return null;
            }

            // 返値を返します。
            return methodInfo.Invoke(value, parameters);
        }

        #region プロパティを操作
        /// <summary>
        /// リフレクションでプロパティから値を取得します。
        /// </summary>
        /// <param name="name">プロパティ名</param>
        /// <param name="obj">処理対象のオブジェクト</param>
        /// <returns>値</returns>
        public static object GetPropertyValue(string name, object obj)
        {
            // GetProperty with just a name searches public instance and static properties. A null
            // obj throws NullReferenceException here, before the ArgumentException check.
            PropertyInfo propety = obj.GetType().GetProperty(name);
            if (propety == null)
            {
                throw new System.ArgumentException(
                    string.Format("プロパティが見つかりませんでした。type = {0} name = {1}", 
                    obj.GetType().ToString(), name));
            }

            object value = propety.GetValue(obj, null);

            // 列挙型は数値に変換して送ります。
            if ((value is Enum))
            {
                // Enum values are handed back as their Int32 value, so EntryType.Warning comes out
                // as 2 and callers never see the enum type.
                return Convert.ToInt32(value);
            }

            return value;
        }
        /// <summary>
        /// リフレクションでプロパティの値を設定します。
        /// </summary>
        /// <param name="name">プロパティ名</param>
        /// <param name="obj">処理対象オブジェクト</param>
        /// <param name="value">値</param>
        public static void SetPropertyValue(string name, object obj, object value)
        {
            if (obj == null)
            {
                throw new ArgumentNullException("オブジェクト参照が存在しません。: obj");
            }

            // 指定した名称のプロパティを取得します。
            PropertyInfo propety = obj.GetType().GetProperty(name);
            if (propety == null)
            {
                throw new ArgumentException(string.Format("プロパティが見つかりませんでした。type = {0} name = {1}",
                    obj.GetType().ToString(),
                    name));
            }

            // プロパティに値を設定します。
            propety.SetValue(obj, value, null);
        }
        #endregion

        #region オブジェクトのインスタンス生成
        /// <summary>
        /// アセンブリを指定して、指定したアセンブリ（型）を生成する.
        /// </summary>
        /// <param name="assemblyString">アセンブリ名</param>
        /// <param name="name">名称空間を含めた完全なクラス文字列</param>
        /// <returns>オブジェクト</returns>
        public static object CreateInstance(string assemblyString, string name)
        {
            // Passing null as the params array makes Activator pick the parameterless constructor.
            return CreateInstance(assemblyString, name, null);
        }
        /// <summary>
        /// アセンブリを指定して、指定したアセンブリ（型）を生成する.
        /// </summary>
        /// <param name="assemblyString">アセンブリ名</param>
        /// <param name="name">名称空間を含めた完全なクラス文字列</param>
        /// <param name="args">クラスのコンストラクタに渡す引数</param>
        /// <returns>オブジェクト</returns>
        public static object CreateInstance(string assemblyString, string name, params object[] args)
        {
            object instance = null;

            // Every failure is swallowed: an assembly that cannot load, a type that is not found
            // (GetType returns null and Activator throws), or a constructor that throws. So null
            // is the only sign that creation failed.
            try
            {
                Assembly assembly = Assembly.Load(assemblyString);
                Type type = assembly.GetType(name);
                instance = Activator.CreateInstance(type, args);
            }
            catch
            {
            }

            return instance;
        }
        #endregion
    }
}
