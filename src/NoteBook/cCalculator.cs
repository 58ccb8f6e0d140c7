/*
 * Evaluates arithmetic text in two passes: ConvertToRPN reorders the characters into a queue of
 * tokens in postfix order, and Calculate then evaluates that queue with an operand stack,
 * returning the result as a string. Numbers are runs of digits, '.' and ','. A minus that negates
 * rather than subtracts becomes the internal one-operand operator "±", which has the highest
 * priority. Calculate empties the queue it is given, so each queue from ConvertToRPN can be
 * evaluated once. Unmatched brackets, missing operands or leftover operands raise a plain
 * Exception.
 */
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Notebook
{
    static class cCalculator
    {
        /// <summary>
        /// Numbers are read with the comma as decimal separator, '.' being turned into ',' first,
        /// whatever the system's own culture.
        /// </summary>
        static readonly CultureInfo CommaDecimal = new CultureInfo("ru-RU");

        /// <summary>
        /// Shunting-yard pass: numbers go straight to the queue, and operators wait on a stack
        /// until one of no higher priority arrives; e.g. "3+4*2" becomes 3 4 2 * +.
        /// </summary>
        public static Queue<string> ConvertToRPN(string Expression)
        {
            string Operand = "";
            Stack<string> Operators = new Stack<string>();
            Queue<string> RPN = new Queue<string>();
            string op = "";
            // The last completed token, kept as text; "" means nothing has been read yet.
            string prev_token = "";
            // Set when a unary minus is pending for the next number or bracket.
            bool u_minus = false;
            bool bracket_found;

            for (int i = 0; i < Expression.Length; i++)
            {
                char c = Expression[i];

                // Any other character, including a space or a letter, ends the current number and
                // is otherwise dropped unless it is a bracket or an operator; "1 2" thus yields
                // two numbers that Calculate rejects.
                if (IsOperand(c))
                    Operand += c;

                else
                {
                    if (Operand != "") 
                    { 
                        RPN.Enqueue(Operand); 
                        if (u_minus) 
                            RPN.Enqueue("±"); 
                        // The previous token tells whether the next '-' is unary or binary.
                        prev_token = Operand;
                    }
                    // A negated bracket is negated once its value is known: "±" waits under '('.
                    else if (u_minus && c == '(')
                        Operators.Push("±");
                    Operand = "";
                    u_minus = false;
                }

                if (c == '(')
                  Operators.Push(c.ToString());

                // Operators are moved to the queue back to the matching '(', which is discarded;
                // reaching an empty stack without one throws.
                if (c == ')')
                {
                    bracket_found = false;
                    while (Operators.Count != 0)
                    {
                        op = Operators.Pop();
                        if (op == "(") 
                        {
                            bracket_found = true; 
                            break; 
                        }
                        RPN.Enqueue(op);
                    }

                    if (!bracket_found) throw new Exception("Несогласованные скобки");
                    prev_token = ")";
                }

                if (IsOperator(c))
                {
                    // A '-' at the start, after '(' or after another operator negates the next
                    // number rather than subtracting; after a number or ')' it subtracts.
                    if (c == '-' && prev_token != ")" && (prev_token == "" || prev_token == "(" || !IsOperand(prev_token)))
                    {
                        u_minus = true;
                        // The '-' itself is not pushed; the negation is emitted as "±" once the
                        // number is complete.
                        continue;
                    }

                    u_minus = false;

                    // Pops while the stacked operator's priority is at least the incoming one, so
                    // equal priorities group left to right: "8-3-2" gives 8 3 - 2 - = 3, and
                    // "2^3^2" gives 64. '(' has priority 0, so popping stops there.
                    while (Operators.Count != 0)
                    {
                        op = Operators.Pop();
                        if (Priority(c.ToString()) <= Priority(op))
                        {
                            RPN.Enqueue(op);
                        }
                        else
                        {
                            Operators.Push(op);
                            break;
                        }
                    }
                    Operators.Push(c.ToString());
                    prev_token = c.ToString();
                }
            }

            // The loop flushes a number only when a later character ends it, so a trailing number
            // is flushed here.
            if (Operand != "") 
            { 
                RPN.Enqueue(Operand); 
                if (u_minus) 
                    RPN.Enqueue("±"); 
            }

            // Any '(' still on the stack was never closed and throws; a "±" left waiting is
            // emitted here.
            while (Operators.Count != 0)
            {
                op = Operators.Pop();
                if (IsOperator(op))
                    RPN.Enqueue(op);
                else
                    throw new Exception("Несогласованные скобки");
            }
            return RPN;             
        }

        private static bool IsOperator(char c)
        {
            return IsOperator(c.ToString());
        }

        public static bool IsOperator(string c)
        {
            if (c == "+" || c == "-" || c == "*" || c == "/" || c == "^" || c == "±")
                return true;
            else
                return false;
        }

        private static bool IsOperand(char c)
        {
            return IsOperand(c.ToString());
        }

        /// <summary>
        /// Single digits and separators match directly; longer tokens such as "12.5", or a negative
        /// result like "-3", count as operands if they parse as comma-decimal numbers after '.'
        /// becomes ','.
        /// </summary>
        public static bool IsOperand(string c)
        {
            if ((c == "0") || (c == "1") || (c == "2") ||
                (c == "3") || (c == "4") || (c == "5") ||
                (c == "6") || (c == "7") || (c == "8") ||
                (c == "9") || (c == ".") || (c== ","))
                return true;
            else
            {
                try
                {
                    Convert.ToDouble(c.Replace('.', ','), CommaDecimal);
                    return true;
                }
                catch
                {
                    return false;
                }
            }
        }

        /// <summary>
        /// '(' and unknown text get 0, below every operator, which keeps brackets on the stack
        /// during popping.
        /// </summary>
        private static int Priority(string Operator)
        {
            int Result = 0;

            if (Operator == ")")
                Result = 1;

            if ((Operator == "+") || (Operator == "-"))
                Result = 2;

            if ((Operator == "*") || (Operator == "/"))
                Result = 3;

            if (Operator == "^")
                Result = 4;

            if (Operator == "±")
                Result = 100;

            return Result;
        }

        #region  Calculator

        /// <summary>
        /// Operands are pushed; each operator pops one or two of them and pushes its result. Tokens
        /// that are neither are skipped. Exactly one value must remain at the end.
        /// </summary>
        public static string Calculate(Queue<string> Expression)
        {
            Stack<string> Operands = new Stack<string>();
            while (Expression.Count != 0)
            {
                string c = Expression.Dequeue();
                if (IsOperand(c))
                    Operands.Push(c);

                if (IsOperator(c))
                {
                    string Result = "";
                    string Operand1 = "";
                    string Operand2 = "";
                    switch (OperandCapacity(c))
                    {
                        case 1:
                            if (Operands.Count == 0) throw new Exception("Недостаточно операндов");
                            Operand1 = Operands.Pop();
                            Result = CalculateSimple(Operand1, "", c);
                            break;
                        case 2:
                            if (Operands.Count == 0) throw new Exception("Недостаточно операндов");
                            // The right operand is on top, so it is popped first: "5 3 -" computes
                            // 5-3 = 2.
                            Operand2 = Operands.Pop();
                            if (Operands.Count == 0) throw new Exception("Недостаточно операндов");
                            Operand1 = Operands.Pop();
                            Result = CalculateSimple(Operand1, Operand2, c);
                            break;
                    }
                    // Results go back on the stack as text in the current culture's format;
                    // CalculateSimple turns '.' into ',' before parsing them again.
                    Operands.Push(Result);
                }
            }

            if (Operands.Count != 1) throw new Exception("Ошибка в выражении");
            return Operands.Pop();
        }

        private static int OperandCapacity(string o)
        {
            int result = 2;
            if (o == "±")
                result = 1;       

            return result;
        }

        /// <summary>
        /// Both operands are parsed as comma-decimal numbers. Operand2 is "" for "±", leaving Op2
        /// at 0. Division by zero follows double rules and yields infinity or NaN rather than an
        /// exception.
        /// </summary>
        private static string CalculateSimple(string Operand1, string Operand2, string Operator)
        {
            double Op1;
            try
            {
                Op1 = Convert.ToDouble(Operand1.Replace('.',','), CommaDecimal);
            }
            catch
            {
                throw new Exception("Ошибка в выражении");
            }                

            double Op2 = 0;
            if (Operand2 != "")
            {
                try
                {
                    Op2 = Convert.ToDouble(Operand2.Replace('.', ','), CommaDecimal);
                }
                catch
                {
                    throw new Exception("Ошибка в выражении");
                }
            }

            string result = "ERR";
            switch (Operator)
            {
                case "±": result = (-Op1).ToString(); break;
                case "+": result = (Op1 + Op2).ToString(); break;
                case "-": result = (Op1 - Op2).ToString(); break;
                case "*": result = (Op1 * Op2).ToString(); break;
                case "/": result = (Op1 / Op2).ToString(); break;
                case "^": result = Math.Pow(Op1, Op2).ToString(); break;
            }

            return result;
        }
        #endregion

    }    
}
