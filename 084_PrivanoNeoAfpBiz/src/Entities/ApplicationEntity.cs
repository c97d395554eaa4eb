/*
 * Wraps an ApplicationUnit as a bindable entity and converts between a string array of program
 * arguments and an "ArgumentsTable" DataSet. getArguments builds the table from the
 * ArgumentTable.xsd schema, adds one row per argument, and pads with empty rows up to 50; its
 * overload then flags the 1-based input and output positions with "@Auto". setArguments reverses
 * this, copying every row's Argument back into the array and recovering the flagged positions.
 * Errors yield null, an empty array or zero indexes instead of exceptions.
 */
using System;
using System.Data;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.DataAccesses;
using static Privano.Neo.Common;

namespace Privano.Neo.Afp.Biz.Entities
{
  /// <summary>
  /// 應用程式實體
  /// </summary>
  public class ApplicationEntity : Entity
  {
    /// <summary>
    /// 建構函式
    /// </summary>
    /// <param name="instance">基礎資料</param>
    public ApplicationEntity(ApplicationUnit instance) : base((object)instance)
    {
    }

    /// <summary>
    /// 名稱
    /// </summary>
    [IsBinding(true), BindingTarget("txtName")]
    public string Name
    {
      get
      {
        // Reads straight from the wrapped ApplicationUnit, so the entity keeps no separate copy of
        // the name.
        return ((ApplicationUnit)baseData).Name;
      }
      set
      {
        // Assigns only when isDifference returns true for the current and new values.
        if (isDifference(((ApplicationUnit)baseData).Name, value))
          ((ApplicationUnit)baseData).Name = value;
      }
    }

    /// <summary>
    /// 取得參數配置
    /// </summary>
    /// <param name="args">參數列</param>
    /// <returns>參數資料表</returns>
    protected DataSet getArguments(string[] args)
    {
      // 宣告
      DataSet ds = new DataSet();

      try
      {
        // The schema supplies the IsInput, IsOutput and Argument columns used below.
        new Base.DataAccesses.DataAccess(XsdAccess.GetSchema("ArgumentTable.xsd")).Create(ds);

        // 取得設定的參數列
        int ndx = 0;
        // ndx lives outside the loop so padding resumes where the arguments end; 3 args fill rows
        // 0–2 and rows 3–49 stay empty, while 50 or more args add no padding.
        for (; ndx < args.Length; ndx++)
        {
          DataRow row = ds.Tables["ArgumentsTable"].NewRow();
          row["IsInput"] = row["IsOutput"] = false;
          row["Argument"] = args[ndx];
          ds.Tables["ArgumentsTable"].Rows.Add(row);
        }

        // 取得預設值
        for (; ndx < 50; ndx++)
        {
          DataRow row = ds.Tables["ArgumentsTable"].NewRow();
          row["IsInput"] = row["IsOutput"] = false;
          row["Argument"] = string.Empty;
          ds.Tables["ArgumentsTable"].Rows.Add(row);
        }

        return ds;
      }
      catch (Exception)
      {
        return null;
      }
    }

    /// <summary>
    /// 取得參數配置
    /// </summary>
    /// <param name="args">參數列</param>
    /// <param name="indexOfInput">輸入檔案索引</param>
    /// <param name="indexOfOutput">輸出檔案索引</param>
    /// <returns>參數資料表</returns>
    protected DataSet getArguments(string[] args, int indexOfInput, int indexOfOutput)
    {
      // 宣告
      DataSet ds = getArguments(args);

      // If the inner call returned null, ds.Tables throws here and the catch returns null.
      try
      {
        DataRowCollection rows = ds.Tables["ArgumentsTable"].Rows;
        for (int ndx = rows.Count - 1; ndx >= 0; ndx--)
        {
          // Positions are 1-based: indexOfInput 2 marks row 1, and 0 or an out-of-range value
          // marks nothing. Equal indexes give one row both flags.
          if (ndx + 1 == indexOfInput)
          {
            rows[ndx]["IsInput"] = true;
            rows[ndx]["Argument"] = "@Auto";
          }

          if (ndx + 1 == indexOfOutput)
          {
            rows[ndx]["IsOutput"] = true;
            rows[ndx]["Argument"] = "@Auto";
          }
        }

        return ds;
      }
      catch (Exception)
      {
        return null;
      }
    }

    /// <summary>
    /// 設定參數列
    /// </summary>
    /// <param name="ds">資料集</param>
    /// <param name="args">參數列</param>
    protected void setArguments(DataSet ds, ref string[] args)
    {
      try
      {
        // The array length equals the row count, so padded rows come back as empty strings.
        args = new string[ds.Tables["ArgumentsTable"].Rows.Count];
        for (int ndx = 0; ndx < ds.Tables["ArgumentsTable"].Rows.Count; ndx++)
        {
          args[ndx] = ds.Tables["ArgumentsTable"].Rows[ndx]["Argument"].ToString();
        }
      }
      catch (Exception)
      {
        args = new string[0];
      }
    }

    /// <summary>
    /// 設定參數列
    /// </summary>
    /// <param name="ds">資料集</param>
    /// <param name="args">參數列</param>
    /// <param name="indexOfInput">輸入檔案索引</param>
    /// <param name="indexOfOutput">輸出檔案索引</param>
    protected void setArguments(DataSet ds, ref string[] args, ref int indexOfInput, ref int indexOfOutput)
    {
      // 宣告
      int inputNdx = 0;
      int outputNdx = 0;

      try
      {
        setArguments(ds, ref args);

        for (int ndx = 0; ndx < ds.Tables["ArgumentsTable"].Rows.Count; ndx++)
        {
          // Flags are compared by their string form; if several rows are flagged, the last one
          // wins. A result of 0 means none was found.
          if (ds.Tables["ArgumentsTable"].Rows[ndx]["IsInput"].ToString().Equals(true.ToString()))
            inputNdx = ndx + 1;
          if (ds.Tables["ArgumentsTable"].Rows[ndx]["IsOutput"].ToString().Equals(true.ToString()))
            outputNdx = ndx + 1;
        }

        indexOfInput = inputNdx;
        indexOfOutput = outputNdx;
      }
      catch (Exception)
      {
        // Any error resets both indexes to 0, the same value used for "none found".
        indexOfInput = 0;
        indexOfOutput = 0;
      }
    }
  }
}
