/*
 * Runs raw SQL text against PostgreSQL through Npgsql, using connection settings copied from
 * InitParam.Postgres when the object is built. SelectData, SelectData2, Select and UpdateData each
 * open their own connection from those settings and close it in finally, so no connection outlives
 * a call. SelectDataForTransaction and UpdateData2 instead use the shared connection under
 * Globals.Accessor.Db.PostgreSQL, which must already be open, and SelectDataForTransaction also
 * joins that connection's current transaction. Results come back as a flat value list, a list of
 * rows, or a DataTable.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Npgsql;
using System.Data;
using static CommonClassLib.Globals;

namespace CommonProcessLib.DirectDbAccess.process
{
    public class DbAccesser
    {
        /// <summary>
        /// These are the connection-string parts, set once in the constructor; port is kept as text
        /// because it is only concatenated.
        /// </summary>
        private String ipAddress;
        private String port;
        private String userId;
        private String passWord;
        private String db;
        private String encoding;

        /// <summary>
        /// Returns every column of every row in one flat list in row-major order. Two rows of three
        /// columns give six items, r0c0, r0c1, r0c2, r1c0 and so on, so the caller must know the
        /// column count to regroup them. SQL NULLs arrive as DBNull.Value.
        /// </summary>
        public List<object> SelectData2(string sql)
        {
            List<object> ret = new List<object>();
            NpgsqlConnection conn = new NpgsqlConnection("Server=" + this.ipAddress
                                                          + "; Port=" + this.port
                                                          + ";User Id=" + this.userId
                                                          + ";Password=" + this.passWord
                                                          + ";Database=" + this.db
                                                          + ";Encoding=" + this.encoding
                                                         );
            conn.Open();
            NpgsqlCommand command = new NpgsqlCommand(sql, conn);
            try
            {
                NpgsqlDataReader reader = command.ExecuteReader();
                while (reader.Read())
                {
                    for (int i = 0; i < reader.FieldCount; i++)
                    {
                        ret.Add(reader[i]);
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                conn.Close();
                conn = null;
            }
            return ret;
        }

        /// <summary>
        /// Executes the SQL on the shared global connection with no transaction of its own, reads
        /// through any returned rows and then closes the reader. Nothing is returned, and the
        /// connection stays open for its next user.
        /// </summary>
        public void UpdateData2(string sql)
        {
            NpgsqlConnection conn = CommonClassLib.Globals.Accessor.Db.PostgreSQL.GetConnection;
            NpgsqlCommand command = new NpgsqlCommand(sql, conn);
            NpgsqlDataReader reader = command.ExecuteReader();

            while (reader.Read());
            reader.Close();
        }

        /// <summary>
        /// The settings are copied into fields here, so changing InitParam later does not affect an
        /// instance that already exists; the encoding is always UTF-8.
        /// </summary>
        public DbAccesser()
        {
            this.ipAddress = CommonClassLib.Globals.InitParam.Postgres.IpAddress;
            this.port = InitParam.Postgres.Port.ToString();
            this.userId = InitParam.Postgres.UserName;
            this.passWord = InitParam.Postgres.Password;
            this.db = InitParam.Postgres.DbName;
            this.encoding = "UTF-8";
        }

        /// <summary>
        /// Handles the connection the same way as SelectData2, but each row becomes its own list of
        /// FieldCount values. Two rows of three columns give a two-item list of three-item lists,
        /// and no rows give an empty list.
        /// </summary>
        public List<List<object>> SelectData(string sql)
        {
            List<List<object>> ret = new List<List<object>>();
            NpgsqlConnection conn = new NpgsqlConnection("Server=" + this.ipAddress
                                                          + "; Port=" + this.port
                                                          + ";User Id=" + this.userId
                                                          + ";Password=" + this.passWord
                                                          + ";Database=" + this.db
                                                          + ";Encoding=" + this.encoding
                                                         );
            conn.Open();
            NpgsqlCommand command = new NpgsqlCommand(sql, conn);
            try
            {
                NpgsqlDataReader reader = command.ExecuteReader();
                while (reader.Read())
                {
                    List<object> row = new List<object>();
                    for (int i = 0; i < reader.FieldCount; i++)
                    {
                        row.Add(reader[i]);
                    }
                    ret.Add(row);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                conn.Close();
                conn = null;
            }
            return ret;
        }

        /// <summary>
        /// DBからselect結果を返す
        /// </summary>
        /// <param name="sql"></param>
        /// <returns></returns>
        public DataTable Select(string sql)
        {
            NpgsqlConnection conn = null;

            conn = new NpgsqlConnection("Server=" + this.ipAddress
                                        + "; Port=" + this.port
                                        + ";User Id=" + this.userId
                                        + ";Password=" + this.passWord
                                        + ";Database=" + this.db
                                        + ";Encoding=" + this.encoding
                                       );
            conn.Open();

            NpgsqlCommand command = new NpgsqlCommand(sql, conn);

            try
            {
                // Fill reads the whole result into the DataTable before the finally block closes
                // the connection, so the returned table does not need an open connection.
                NpgsqlDataAdapter adapter = new NpgsqlDataAdapter(command);
                DataTable dt = new DataTable();

                adapter.Fill(dt);

                return dt;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                conn.Close();
                conn = null;
            }
        }

        /// <summary>
        /// Reads rows like SelectData, but on the shared global connection and inside its current
        /// transaction, so it sees that transaction's own uncommitted changes. It never closes the
        /// connection, which leaves commit or rollback to whoever owns the transaction.
        /// </summary>
        public List<List<object>> SelectDataForTransaction(string sql)
        {
            List<List<object>> ret = new List<List<object>>();
            NpgsqlConnection conn = CommonClassLib.Globals.Accessor.Db.PostgreSQL.GetConnection;
            NpgsqlTransaction trn = CommonClassLib.Globals.Accessor.Db.PostgreSQL.GetTransaction;
            NpgsqlCommand command = new NpgsqlCommand(sql, conn, trn);
            try
            {
                NpgsqlDataReader reader = command.ExecuteReader();
                while (reader.Read())
                {
                    List<object> row = new List<object>();
                    for (int i = 0; i < reader.FieldCount; i++)
                    {
                        row.Add(reader[i]);
                    }
                    ret.Add(row);
                }
                // The reader must be closed here because an Npgsql connection runs one command at
                // a time, and later commands on the shared connection would fail while it stays
                // open.
                reader.Close();
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ret;
        }

        /// <summary>
        /// Runs the SQL in its own Serializable transaction on a fresh connection and commits it.
        /// The method returns true on success and throws on failure; it never returns false.
        /// </summary>
        public bool UpdateData(string sql)
        {
            List<List<object>> ret = new List<List<object>>();
            NpgsqlConnection conn = null;
            try
            {
                conn = new NpgsqlConnection("Server=" + this.ipAddress
                                                            + "; Port=" + this.port
                                                            + ";User Id=" + this.userId
                                                            + ";Password=" + this.passWord
                                                            + ";Database=" + this.db
                                                            + ";Encoding=" + this.encoding
                                                           );
                conn.Open();
                using (NpgsqlTransaction trn = conn.BeginTransaction(System.Data.IsolationLevel.Serializable))
                {
                    NpgsqlCommand command = new NpgsqlCommand(sql, conn, trn);
                    // Draining the reader lets the statement finish before the commit. A
                    // serialization conflict with a concurrent transaction is raised as an
                    // exception here or at Commit and passed on to the caller.
                    NpgsqlDataReader reader = command.ExecuteReader();
                    while (reader.Read()) ;
                    reader.Close();

                    // If anything throws before this line, the using block disposes the
                    // transaction without committing it, so none of the SQL's changes are kept.
                    trn.Commit();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                conn.Close();
                conn = null;
            }
            return true;
        }
    }
}
