/*
 * Holds mutable public static boolean flags that any code in the assembly can read or change
 * without an instance, each starting from the fixed value set here.
 */
namespace FragGlobal
{
    class Global
    {
        public static bool graphics = false;
        public static bool html = true;
        public static bool flash = false;
        public static bool name = true;
        public static bool create = false;
        public static bool modify = false;
        public static bool access = false;
        public static bool feedback = true;
        public static bool ignore = true;
        public static bool noext = true;
        public static bool fullapp = true;
    }
}
