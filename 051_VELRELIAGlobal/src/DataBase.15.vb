Imports VELRELIA.Data
Imports VELRELIA.Config

Partial Public Class DataBase

#Region "Upgrade version 23"
    ''' <summary>
    ''' Returns True only when every step through commit and close succeeds. The first step that
    ''' returns False ends the function with False and skips every later step.
    ''' </summary>
    Private Shared Function UpgradeV23() As Boolean
        ' Pre requis pour l'upgrade
        If Variables.BDD.Open() = False Then Return False
        ' Starting the transaction before any DDL lets PostgreSQL commit the table, column, view
        ' and version changes together.
        If Variables.BDD.BeginTransaction(False) = False Then Return False

        ' Creation de la table elretra_blocagecreance
        Dim Req As String = ""
        ' The CREATE TABLE and the statements after it are joined with semicolons and sent in a
        ' single ExecuteCommand call.
        Req += "  CREATE TABLE elretra_blocagecreance"
        Req += " ("
        Req += "    blocagecreance_id numeric NOT NULL, "
        Req += "    blocagecreance_user varchar(20) NOT NULL, "
        Req += "    blocagecreance_date timestamp NOT NULL, "
        Req += "    blocagecreance_pc varchar(50) NOT NULL, "
        Req += "    blocagecreance_detail varchar(50), "
        Req += "    CONSTRAINT pk_elretra_blocagecreance PRIMARY KEY (blocagecreance_id) "
        Req += " ) WITH OIDS;" + vbNewLine
        Req += " ALTER TABLE elretra_blocagecreance OWNER TO postgres;" + vbNewLine
        Req += " COMMENT ON COLUMN elretra_blocagecreance.blocagecreance_id IS 'Id du blocage';" + vbNewLine
        Req += " COMMENT ON COLUMN elretra_blocagecreance.blocagecreance_user IS 'Nom de l utilisateur ayant provoque ce blocage';" + vbNewLine
        Req += " COMMENT ON COLUMN elretra_blocagecreance.blocagecreance_date IS 'Date du blocage';" + vbNewLine
        Req += " COMMENT ON COLUMN elretra_blocagecreance.blocagecreance_pc IS 'Nom du PC ayant provoque ce blocage';" + vbNewLine
        Req += " COMMENT ON COLUMN elretra_blocagecreance.blocagecreance_detail IS 'Libelle de l action ayant declenche le blocage';" + vbNewLine
        Req += " CREATE UNIQUE INDEX elretra_blocagecreance_pk ON elretra_blocagecreance USING btree (blocagecreance_id);" + vbNewLine

        If Variables.BDD.ExecuteCommand(Req, False) = False Then Return False

        ' On recreer la colonne creance_bloque par une id de blocage
        Req = "  ALTER TABLE elretra_creance DROP COLUMN creance_creance_bloque; " + vbNewLine
        ' Dropping creance_creance_bloque discards its values, so every debt starts unblocked. A
        ' block is now a row in elretra_blocagecreance, referenced by its id.
        Req += " ALTER TABLE elretra_creance ADD COLUMN blocagecreance_id numeric;" + vbNewLine
        Req += " ALTER TABLE elretra_creance ADD CONSTRAINT fk_elretra_crea_p_elretra_blocage_creance FOREIGN KEY (blocagecreance_id) "
        ' Deleting a blocking record unblocks its debts, and changing a blocking id follows
        ' through to elretra_creance.
        Req += "      REFERENCES elretra_blocagecreance (blocagecreance_id) ON UPDATE CASCADE ON DELETE SET NULL;" + vbNewLine
        Req += " COMMENT ON COLUMN elretra_creance.blocagecreance_id IS 'Id du blocage si la creance est bloquee';" + vbNewLine
        ' This index on the new foreign key column serves lookups of debts by blocking id.
        Req += " CREATE INDEX elretra_creance_fk8 ON elretra_creance USING btree (blocagecreance_id);" + vbNewLine
        Req += " UPDATE elretra_creance SET blocagecreance_id = Null; " + vbNewLine

        If Variables.BDD.ExecuteUpdate(Req, False) = False Then Return False

        ' Modification de la vue hoteplagehoraireusage
        Req = "  DROP VIEW hoteplagehoraireusage;"

        ' The view is dropped first because PostgreSQL's CREATE OR REPLACE VIEW cannot rename,
        ' retype or reorder the columns of an existing view.
        If Variables.BDD.ExecuteCommand(Req, False) = False Then Return False

        Req = "  CREATE OR REPLACE VIEW hoteplagehoraireusage AS "
        Req += "   SELECT tsf_hote.hote_id,"
        ' Each COALESCE uses the host's own restaurant right when one exists. These are the _1
        ' aliases, joined through tsf_hotedroitresto. Otherwise it falls back to the right
        ' inherited from the host's regime.
        Req += "     COALESCE(tsf_droitresto_1.appli_id, tsf_droitresto.appli_id) AS appli_id,"
        Req += "     COALESCE(tsf_droitrestogrille_1.droitrestogrille_usage, tsf_droitrestogrille.droitrestogrille_usage) AS usage,"
        ' A day is true when its bit is set in etabconfig_j_ouvres and the day's grid string
        ' contains a '1'. bool_or makes it true if any grid row in the group qualifies. The bits
        ' are Sunday 1, Monday 2, Tuesday 4, Wednesday 8, Thursday 16, Friday 32 and Saturday 64.
        ' For example, a value of 62 (2+4+8+16+32) makes samedi and dimanche false whatever the
        ' grid holds. A missing day becomes '0', where position finds no '1' and returns 0.
        Req += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2   AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_lun, tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi, "
        Req += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4   AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_mar, tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi, "
        Req += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8   AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_mer, tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi, "
        Req += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_jeu, tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi, "
        Req += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_ven, tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi, "
        Req += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_sam, tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi, "
        Req += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1   AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_dim, tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche"
        Req += "   FROM tsf_hote"
        Req += "     LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        Req += "     LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        Req += "     LEFT JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id"
        Req += "     LEFT JOIN tsf_regimedroitresto ON tsf_regime.regime_id = tsf_regimedroitresto.regime_id"
        Req += "     LEFT JOIN tsf_droitresto ON tsf_regimedroitresto.droitresto_id = tsf_droitresto.droitresto_id"
        Req += "     LEFT JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id"
        Req += "     LEFT JOIN (tsf_hotedroitresto"
        Req += "     LEFT JOIN tsf_droitresto tsf_droitresto_1 ON tsf_hotedroitresto.droitresto_id = tsf_droitresto_1.droitresto_id"
        Req += "     LEFT JOIN tsf_droitrestogrille tsf_droitrestogrille_1 ON tsf_droitresto_1.droitresto_id = tsf_droitrestogrille_1.droitresto_id) ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id"
        ' Hosts with no usage from either source are excluded. The grouping yields one row per
        ' host, application and usage.
        Req += "   WHERE COALESCE(tsf_droitrestogrille_1.droitrestogrille_usage, tsf_droitrestogrille.droitrestogrille_usage) IS NOT NULL"
        Req += "   GROUP BY tsf_hote.hote_id, COALESCE(tsf_droitresto_1.appli_id, tsf_droitresto.appli_id), COALESCE(tsf_droitrestogrille_1.droitrestogrille_usage, tsf_droitrestogrille.droitrestogrille_usage);"
        Req += " ALTER TABLE hoteplagehoraireusage OWNER TO postgres;"

        If Variables.BDD.ExecuteCommand(Req, False) = False Then Return False

        ' Changement de la version de la base
        Req = "UPDATE ZZZ_Parametre "
        Req += " SET "
        Req += vbTab + "Parametre_Valeur = '23' "
        Req += "WHERE Parametre_Nom = 'VersionBDD' "
        ' The version is written inside the same transaction, so it advances only if the schema
        ' changes commit.
        If Variables.BDD.ExecuteUpdate(Req, False) = False Then Return False

        ' Validation des changements
        If Variables.BDD.CommitTransaction() = False Then Return False
        If Variables.BDD.Close() = False Then Return False
        Return True
    End Function
#End Region

End Class
